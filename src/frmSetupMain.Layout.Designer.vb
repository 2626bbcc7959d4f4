Partial Friend Class frmSetupMain
    Inherits System.Windows.Forms.Form
#Region "Windows フォーム デザイナ生成コード "

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.txtInput = New System.Windows.Forms.TextBox
        Me.lstValues = New System.Windows.Forms.ListBox
        Me.txtDisplayName = New System.Windows.Forms.TextBox
        Me.txtHandleName = New System.Windows.Forms.TextBox
        Me.txtIconFileName = New System.Windows.Forms.TextBox
        Me.txtNameRome2 = New System.Windows.Forms.TextBox
        Me.txtNameRome1 = New System.Windows.Forms.TextBox
        Me.chkVisible = New System.Windows.Forms.CheckBox
        Me.txtFax3 = New System.Windows.Forms.TextBox
        Me.txtFax2 = New System.Windows.Forms.TextBox
        Me.txtFax1 = New System.Windows.Forms.TextBox
        Me.txtTel3 = New System.Windows.Forms.TextBox
        Me.txtTel2 = New System.Windows.Forms.TextBox
        Me.txtTel1 = New System.Windows.Forms.TextBox
        Me.cmbJob2 = New System.Windows.Forms.ComboBox
        Me.cmbJob1 = New System.Windows.Forms.ComboBox
        Me.txtEmail2 = New System.Windows.Forms.TextBox
        Me.txtEmail1 = New System.Windows.Forms.TextBox
        Me.txtBirthDay = New System.Windows.Forms.TextBox
        Me.txtBirthMonth = New System.Windows.Forms.TextBox
        Me.txtBirthYear = New System.Windows.Forms.TextBox
        Me.txtNameKana1 = New System.Windows.Forms.TextBox
        Me.txtNameKana2 = New System.Windows.Forms.TextBox
        Me.txtName2 = New System.Windows.Forms.TextBox
        Me.txtName1 = New System.Windows.Forms.TextBox
        Me.txtAddress3 = New System.Windows.Forms.TextBox
        Me.txtAddress2 = New System.Windows.Forms.TextBox
        Me.txtAddress1 = New System.Windows.Forms.TextBox
        Me.cmbPref = New System.Windows.Forms.ComboBox
        Me.txtZip2 = New System.Windows.Forms.TextBox
        Me.txtZip1 = New System.Windows.Forms.TextBox
        Me.cmbAddress = New System.Windows.Forms.ComboBox
        Me.cmbPerson = New System.Windows.Forms.ComboBox
        Me.txtMTel3 = New System.Windows.Forms.TextBox
        Me.txtMTel2 = New System.Windows.Forms.TextBox
        Me.txtMTel1 = New System.Windows.Forms.TextBox
        Me.txtMEmail1 = New System.Windows.Forms.TextBox
        Me.cmbMEmail2 = New System.Windows.Forms.ComboBox
        Me.txtAddress4 = New System.Windows.Forms.TextBox
        Me.txtID = New System.Windows.Forms.TextBox
        Me.txtPassword = New System.Windows.Forms.TextBox
        Me._cmdTab_2 = New System.Windows.Forms.Button
        Me._cmdTab_1 = New System.Windows.Forms.Button
        Me._frames_3 = New System.Windows.Forms.GroupBox
        Me.cmdCancel = New System.Windows.Forms.Button
        Me.cmdOK = New System.Windows.Forms.Button
        Me.Label5 = New Microsoft.VisualBasic.Compatibility.VB6.LabelArray(Me.components)
        Me.Label7 = New Microsoft.VisualBasic.Compatibility.VB6.LabelArray(Me.components)
        Me.cmdTab = New Microsoft.VisualBasic.Compatibility.VB6.ButtonArray(Me.components)
        Me.frames = New Microsoft.VisualBasic.Compatibility.VB6.GroupBoxArray(Me.components)
        Me.mnuFileMRU = New Microsoft.VisualBasic.Compatibility.VB6.MenuItemArray(Me.components)
        Me.optIcon = New Microsoft.VisualBasic.Compatibility.VB6.RadioButtonArray(Me.components)
        Me.TabControl1 = New System.Windows.Forms.TabControl
        Me.TabPage1 = New System.Windows.Forms.TabPage
        Me.Label18 = New System.Windows.Forms.Label
        Me._frames_1 = New System.Windows.Forms.GroupBox
        Me.Label27 = New System.Windows.Forms.Label
        Me.Label26 = New System.Windows.Forms.Label
        Me.Label23 = New System.Windows.Forms.Label
        Me.Label24 = New System.Windows.Forms.Label
        Me.Label20 = New System.Windows.Forms.Label
        Me.Label21 = New System.Windows.Forms.Label
        Me.Label22 = New System.Windows.Forms.Label
        Me.cmbMarriage = New System.Windows.Forms.ComboBox
        Me.fraUserIcon = New System.Windows.Forms.GroupBox
        Me.cmdNextIcon = New System.Windows.Forms.Button
        Me._optIcon_0 = New System.Windows.Forms.RadioButton
        Me._optIcon_1 = New System.Windows.Forms.RadioButton
        Me._Label7_12 = New System.Windows.Forms.Label
        Me.imgIcon = New System.Windows.Forms.PictureBox
        Me._Label7_11 = New System.Windows.Forms.Label
        Me.cmbSex = New System.Windows.Forms.ComboBox
        Me.Label17 = New System.Windows.Forms.Label
        Me.Label16 = New System.Windows.Forms.Label
        Me.Label14 = New System.Windows.Forms.Label
        Me.Label13 = New System.Windows.Forms.Label
        Me.Label12 = New System.Windows.Forms.Label
        Me._Label5_8 = New System.Windows.Forms.Label
        Me.Label11 = New System.Windows.Forms.Label
        Me._Label5_7 = New System.Windows.Forms.Label
        Me._Label5_6 = New System.Windows.Forms.Label
        Me._Label7_6 = New System.Windows.Forms.Label
        Me._Label5_5 = New System.Windows.Forms.Label
        Me._Label5_4 = New System.Windows.Forms.Label
        Me._Label7_3 = New System.Windows.Forms.Label
        Me.Label10 = New System.Windows.Forms.Label
        Me._Label7_2 = New System.Windows.Forms.Label
        Me._Label5_3 = New System.Windows.Forms.Label
        Me._Label7_1 = New System.Windows.Forms.Label
        Me._Label5_2 = New System.Windows.Forms.Label
        Me._Label5_1 = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me._Label7_0 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me._Label5_0 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.Line2 = New System.Windows.Forms.Label
        Me.Line1 = New System.Windows.Forms.Label
        Me.TabPage2 = New System.Windows.Forms.TabPage
        Me.cmbAddressSel = New System.Windows.Forms.ComboBox
        Me.Label15 = New System.Windows.Forms.Label
        Me._frames_2 = New System.Windows.Forms.GroupBox
        Me.Label25 = New System.Windows.Forms.Label
        Me._Label7_10 = New System.Windows.Forms.Label
        Me._Label7_9 = New System.Windows.Forms.Label
        Me._Label7_8 = New System.Windows.Forms.Label
        Me._Label7_7 = New System.Windows.Forms.Label
        Me._Label7_5 = New System.Windows.Forms.Label
        Me._Label7_4 = New System.Windows.Forms.Label
        Me.TabPage3 = New System.Windows.Forms.TabPage
        Me.txtSelectedComment = New System.Windows.Forms.TextBox
        Me.lstComments = New System.Windows.Forms.ListBox
        Me.txtComment10 = New System.Windows.Forms.TextBox
        Me.txtComment9 = New System.Windows.Forms.TextBox
        Me.txtComment8 = New System.Windows.Forms.TextBox
        Me.txtComment7 = New System.Windows.Forms.TextBox
        Me.txtComment6 = New System.Windows.Forms.TextBox
        Me.txtComment5 = New System.Windows.Forms.TextBox
        Me.txtComment4 = New System.Windows.Forms.TextBox
        Me.txtComment3 = New System.Windows.Forms.TextBox
        Me.txtComment2 = New System.Windows.Forms.TextBox
        Me.txtComment1 = New System.Windows.Forms.TextBox
        Me.Label19 = New System.Windows.Forms.Label
        Me.Label28 = New System.Windows.Forms.Label
        Me.Label29 = New System.Windows.Forms.Label
        Me._frames_3.SuspendLayout()
        CType(Me.Label5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label7, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmdTab, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.frames, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mnuFileMRU, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.optIcon, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me._frames_1.SuspendLayout()
        Me.fraUserIcon.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me._frames_2.SuspendLayout()
        Me.TabPage3.SuspendLayout()
        Me.SuspendLayout()
        '
        'txtInput
        '
        Me.txtInput.AcceptsReturn = True
        Me.txtInput.AutoSize = False
        Me.txtInput.BackColor = System.Drawing.SystemColors.Window
        Me.txtInput.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtInput.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtInput.Location = New System.Drawing.Point(4, 11)
        Me.txtInput.MaxLength = 0
        Me.txtInput.Name = "txtInput"
        Me.txtInput.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtInput.Size = New System.Drawing.Size(321, 27)
        Me.txtInput.TabIndex = 64
        Me.txtInput.Text = "拡張指定機能はまだ未完成です"
        Me.ToolTip1.SetToolTip(Me.txtInput, "XXX = XXX の形式で入力して下さい")
        '
        'lstValues
        '
        Me.lstValues.BackColor = System.Drawing.SystemColors.Window
        Me.lstValues.Cursor = System.Windows.Forms.Cursors.Default
        Me.lstValues.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lstValues.ItemHeight = 12
        Me.lstValues.Location = New System.Drawing.Point(36, 37)
        Me.lstValues.Name = "lstValues"
        Me.lstValues.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lstValues.Size = New System.Drawing.Size(321, 268)
        Me.lstValues.TabIndex = 63
        Me.ToolTip1.SetToolTip(Me.lstValues, "選択して下さい")
        Me.lstValues.Visible = False
        '
        'txtDisplayName
        '
        Me.txtDisplayName.AcceptsReturn = True
        Me.txtDisplayName.AutoSize = False
        Me.txtDisplayName.BackColor = System.Drawing.SystemColors.Window
        Me.txtDisplayName.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtDisplayName.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtDisplayName.Location = New System.Drawing.Point(493, 12)
        Me.txtDisplayName.MaxLength = 0
        Me.txtDisplayName.Name = "txtDisplayName"
        Me.txtDisplayName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtDisplayName.Size = New System.Drawing.Size(138, 20)
        Me.txtDisplayName.TabIndex = 18
        Me.txtDisplayName.Text = ""
        Me.ToolTip1.SetToolTip(Me.txtDisplayName, "ここで指定した名前が表示されます")
        '
        'txtHandleName
        '
        Me.txtHandleName.AcceptsReturn = True
        Me.txtHandleName.AutoSize = False
        Me.txtHandleName.BackColor = System.Drawing.SystemColors.Window
        Me.txtHandleName.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtHandleName.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtHandleName.Location = New System.Drawing.Point(183, 128)
        Me.txtHandleName.MaxLength = 0
        Me.txtHandleName.Name = "txtHandleName"
        Me.txtHandleName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtHandleName.Size = New System.Drawing.Size(117, 20)
        Me.txtHandleName.TabIndex = 9
        Me.txtHandleName.Text = ""
        Me.ToolTip1.SetToolTip(Me.txtHandleName, "ハンドル名を入力して下さい")
        '
        'txtIconFileName
        '
        Me.txtIconFileName.AcceptsReturn = True
        Me.txtIconFileName.AutoSize = False
        Me.txtIconFileName.BackColor = System.Drawing.SystemColors.Window
        Me.txtIconFileName.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtIconFileName.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtIconFileName.Location = New System.Drawing.Point(120, 70)
        Me.txtIconFileName.MaxLength = 0
        Me.txtIconFileName.Name = "txtIconFileName"
        Me.txtIconFileName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtIconFileName.Size = New System.Drawing.Size(201, 20)
        Me.txtIconFileName.TabIndex = 29
        Me.txtIconFileName.Text = ""
        Me.ToolTip1.SetToolTip(Me.txtIconFileName, "アイコンのファイル名を指定して下さい")
        '
        'txtNameRome2
        '
        Me.txtNameRome2.AcceptsReturn = True
        Me.txtNameRome2.AutoSize = False
        Me.txtNameRome2.BackColor = System.Drawing.SystemColors.Window
        Me.txtNameRome2.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtNameRome2.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtNameRome2.Location = New System.Drawing.Point(211, 98)
        Me.txtNameRome2.MaxLength = 0
        Me.txtNameRome2.Name = "txtNameRome2"
        Me.txtNameRome2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtNameRome2.Size = New System.Drawing.Size(89, 20)
        Me.txtNameRome2.TabIndex = 8
        Me.txtNameRome2.Text = ""
        Me.ToolTip1.SetToolTip(Me.txtNameRome2, "名をローマ字で入力して下さい")
        '
        'txtNameRome1
        '
        Me.txtNameRome1.AcceptsReturn = True
        Me.txtNameRome1.AutoSize = False
        Me.txtNameRome1.BackColor = System.Drawing.SystemColors.Window
        Me.txtNameRome1.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtNameRome1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtNameRome1.Location = New System.Drawing.Point(111, 98)
        Me.txtNameRome1.MaxLength = 0
        Me.txtNameRome1.Name = "txtNameRome1"
        Me.txtNameRome1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtNameRome1.Size = New System.Drawing.Size(89, 20)
        Me.txtNameRome1.TabIndex = 7
        Me.txtNameRome1.Text = ""
        Me.ToolTip1.SetToolTip(Me.txtNameRome1, "氏をローマ字で入力して下さい")
        '
        'chkVisible
        '
        Me.chkVisible.BackColor = System.Drawing.SystemColors.Control
        Me.chkVisible.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkVisible.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkVisible.Location = New System.Drawing.Point(359, 13)
        Me.chkVisible.Name = "chkVisible"
        Me.chkVisible.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkVisible.Size = New System.Drawing.Size(75, 20)
        Me.chkVisible.TabIndex = 17
        Me.chkVisible.Text = "表示する"
        Me.ToolTip1.SetToolTip(Me.chkVisible, "チェックすると表示されます")
        '
        'txtFax3
        '
        Me.txtFax3.AcceptsReturn = True
        Me.txtFax3.AutoSize = False
        Me.txtFax3.BackColor = System.Drawing.SystemColors.Window
        Me.txtFax3.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtFax3.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtFax3.Location = New System.Drawing.Point(551, 100)
        Me.txtFax3.MaxLength = 0
        Me.txtFax3.Name = "txtFax3"
        Me.txtFax3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtFax3.Size = New System.Drawing.Size(54, 20)
        Me.txtFax3.TabIndex = 23
        Me.txtFax3.Text = ""
        Me.ToolTip1.SetToolTip(Me.txtFax3, "FAXを入力して下さい")
        '
        'txtFax2
        '
        Me.txtFax2.AcceptsReturn = True
        Me.txtFax2.AutoSize = False
        Me.txtFax2.BackColor = System.Drawing.SystemColors.Window
        Me.txtFax2.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtFax2.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtFax2.Location = New System.Drawing.Point(467, 100)
        Me.txtFax2.MaxLength = 0
        Me.txtFax2.Name = "txtFax2"
        Me.txtFax2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtFax2.Size = New System.Drawing.Size(54, 20)
        Me.txtFax2.TabIndex = 22
        Me.txtFax2.Text = ""
        Me.ToolTip1.SetToolTip(Me.txtFax2, "FAXを入力して下さい")
        '
        'txtFax1
        '
        Me.txtFax1.AcceptsReturn = True
        Me.txtFax1.AutoSize = False
        Me.txtFax1.BackColor = System.Drawing.SystemColors.Window
        Me.txtFax1.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtFax1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtFax1.Location = New System.Drawing.Point(379, 100)
        Me.txtFax1.MaxLength = 0
        Me.txtFax1.Name = "txtFax1"
        Me.txtFax1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtFax1.Size = New System.Drawing.Size(54, 20)
        Me.txtFax1.TabIndex = 21
        Me.txtFax1.Text = ""
        Me.ToolTip1.SetToolTip(Me.txtFax1, "FAXを入力して下さい")
        '
        'txtTel3
        '
        Me.txtTel3.AcceptsReturn = True
        Me.txtTel3.AutoSize = False
        Me.txtTel3.BackColor = System.Drawing.SystemColors.Window
        Me.txtTel3.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtTel3.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtTel3.Location = New System.Drawing.Point(551, 67)
        Me.txtTel3.MaxLength = 0
        Me.txtTel3.Name = "txtTel3"
        Me.txtTel3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtTel3.Size = New System.Drawing.Size(54, 20)
        Me.txtTel3.TabIndex = 20
        Me.txtTel3.Text = ""
        Me.ToolTip1.SetToolTip(Me.txtTel3, "電話番号を入力して下さい")
        '
        'txtTel2
        '
        Me.txtTel2.AcceptsReturn = True
        Me.txtTel2.AutoSize = False
        Me.txtTel2.BackColor = System.Drawing.SystemColors.Window
        Me.txtTel2.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtTel2.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtTel2.Location = New System.Drawing.Point(467, 67)
        Me.txtTel2.MaxLength = 0
        Me.txtTel2.Name = "txtTel2"
        Me.txtTel2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtTel2.Size = New System.Drawing.Size(54, 20)
        Me.txtTel2.TabIndex = 19
        Me.txtTel2.Text = ""
        Me.ToolTip1.SetToolTip(Me.txtTel2, "電話番号を入力して下さい")
        '
        'txtTel1
        '
        Me.txtTel1.AcceptsReturn = True
        Me.txtTel1.AutoSize = False
        Me.txtTel1.BackColor = System.Drawing.SystemColors.Window
        Me.txtTel1.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtTel1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtTel1.Location = New System.Drawing.Point(379, 67)
        Me.txtTel1.MaxLength = 0
        Me.txtTel1.Name = "txtTel1"
        Me.txtTel1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtTel1.Size = New System.Drawing.Size(54, 20)
        Me.txtTel1.TabIndex = 18
        Me.txtTel1.Text = ""
        Me.ToolTip1.SetToolTip(Me.txtTel1, "電話番号を入力して下さい")
        '
        'cmbJob2
        '
        Me.cmbJob2.BackColor = System.Drawing.SystemColors.Window
        Me.cmbJob2.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmbJob2.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cmbJob2.Location = New System.Drawing.Point(191, 227)
        Me.cmbJob2.Name = "cmbJob2"
        Me.cmbJob2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmbJob2.Size = New System.Drawing.Size(105, 20)
        Me.cmbJob2.TabIndex = 16
        Me.cmbJob2.Text = "Combo1"
        Me.ToolTip1.SetToolTip(Me.cmbJob2, "職種を選択して下さい")
        '
        'cmbJob1
        '
        Me.cmbJob1.BackColor = System.Drawing.SystemColors.Window
        Me.cmbJob1.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmbJob1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cmbJob1.Location = New System.Drawing.Point(83, 227)
        Me.cmbJob1.Name = "cmbJob1"
        Me.cmbJob1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmbJob1.Size = New System.Drawing.Size(97, 20)
        Me.cmbJob1.TabIndex = 15
        Me.cmbJob1.Text = "Combo1"
        Me.ToolTip1.SetToolTip(Me.cmbJob1, "職業を選択して下さい")
        '
        'txtEmail2
        '
        Me.txtEmail2.AcceptsReturn = True
        Me.txtEmail2.AutoSize = False
        Me.txtEmail2.BackColor = System.Drawing.SystemColors.Window
        Me.txtEmail2.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtEmail2.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtEmail2.Location = New System.Drawing.Point(509, 164)
        Me.txtEmail2.MaxLength = 0
        Me.txtEmail2.Name = "txtEmail2"
        Me.txtEmail2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtEmail2.Size = New System.Drawing.Size(125, 21)
        Me.txtEmail2.TabIndex = 28
        Me.txtEmail2.Text = ""
        Me.ToolTip1.SetToolTip(Me.txtEmail2, "メイルアドレスを入力して下さい")
        '
        'txtEmail1
        '
        Me.txtEmail1.AcceptsReturn = True
        Me.txtEmail1.AutoSize = False
        Me.txtEmail1.BackColor = System.Drawing.SystemColors.Window
        Me.txtEmail1.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtEmail1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtEmail1.Location = New System.Drawing.Point(389, 164)
        Me.txtEmail1.MaxLength = 0
        Me.txtEmail1.Name = "txtEmail1"
        Me.txtEmail1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtEmail1.Size = New System.Drawing.Size(105, 21)
        Me.txtEmail1.TabIndex = 27
        Me.txtEmail1.Text = ""
        Me.ToolTip1.SetToolTip(Me.txtEmail1, "メイルアドレスを入力して下さい")
        '
        'txtBirthDay
        '
        Me.txtBirthDay.AcceptsReturn = True
        Me.txtBirthDay.AutoSize = False
        Me.txtBirthDay.BackColor = System.Drawing.SystemColors.Window
        Me.txtBirthDay.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtBirthDay.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtBirthDay.Location = New System.Drawing.Point(251, 194)
        Me.txtBirthDay.MaxLength = 0
        Me.txtBirthDay.Name = "txtBirthDay"
        Me.txtBirthDay.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtBirthDay.Size = New System.Drawing.Size(41, 20)
        Me.txtBirthDay.TabIndex = 14
        Me.txtBirthDay.Text = ""
        Me.ToolTip1.SetToolTip(Me.txtBirthDay, "日を入力して下さい")
        '
        'txtBirthMonth
        '
        Me.txtBirthMonth.AcceptsReturn = True
        Me.txtBirthMonth.AutoSize = False
        Me.txtBirthMonth.BackColor = System.Drawing.SystemColors.Window
        Me.txtBirthMonth.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtBirthMonth.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtBirthMonth.Location = New System.Drawing.Point(183, 194)
        Me.txtBirthMonth.MaxLength = 0
        Me.txtBirthMonth.Name = "txtBirthMonth"
        Me.txtBirthMonth.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtBirthMonth.Size = New System.Drawing.Size(41, 20)
        Me.txtBirthMonth.TabIndex = 13
        Me.txtBirthMonth.Text = ""
        Me.ToolTip1.SetToolTip(Me.txtBirthMonth, "月を入力して下さい")
        '
        'txtBirthYear
        '
        Me.txtBirthYear.AcceptsReturn = True
        Me.txtBirthYear.AutoSize = False
        Me.txtBirthYear.BackColor = System.Drawing.SystemColors.Window
        Me.txtBirthYear.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtBirthYear.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtBirthYear.Location = New System.Drawing.Point(111, 194)
        Me.txtBirthYear.MaxLength = 0
        Me.txtBirthYear.Name = "txtBirthYear"
        Me.txtBirthYear.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtBirthYear.Size = New System.Drawing.Size(45, 20)
        Me.txtBirthYear.TabIndex = 12
        Me.txtBirthYear.Text = ""
        Me.ToolTip1.SetToolTip(Me.txtBirthYear, "西暦で入力して下さい")
        '
        'txtNameKana1
        '
        Me.txtNameKana1.AcceptsReturn = True
        Me.txtNameKana1.AutoSize = False
        Me.txtNameKana1.BackColor = System.Drawing.SystemColors.Window
        Me.txtNameKana1.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtNameKana1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtNameKana1.Location = New System.Drawing.Point(111, 69)
        Me.txtNameKana1.MaxLength = 0
        Me.txtNameKana1.Name = "txtNameKana1"
        Me.txtNameKana1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtNameKana1.Size = New System.Drawing.Size(89, 20)
        Me.txtNameKana1.TabIndex = 5
        Me.txtNameKana1.Text = ""
        Me.ToolTip1.SetToolTip(Me.txtNameKana1, "氏をひらがなで入力して下さい")
        '
        'txtNameKana2
        '
        Me.txtNameKana2.AcceptsReturn = True
        Me.txtNameKana2.AutoSize = False
        Me.txtNameKana2.BackColor = System.Drawing.SystemColors.Window
        Me.txtNameKana2.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtNameKana2.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtNameKana2.Location = New System.Drawing.Point(211, 69)
        Me.txtNameKana2.MaxLength = 0
        Me.txtNameKana2.Name = "txtNameKana2"
        Me.txtNameKana2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtNameKana2.Size = New System.Drawing.Size(89, 20)
        Me.txtNameKana2.TabIndex = 6
        Me.txtNameKana2.Text = ""
        Me.ToolTip1.SetToolTip(Me.txtNameKana2, "名をひらがなで入力して下さい")
        '
        'txtName2
        '
        Me.txtName2.AcceptsReturn = True
        Me.txtName2.AutoSize = False
        Me.txtName2.BackColor = System.Drawing.SystemColors.Window
        Me.txtName2.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtName2.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtName2.Location = New System.Drawing.Point(211, 39)
        Me.txtName2.MaxLength = 0
        Me.txtName2.Name = "txtName2"
        Me.txtName2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtName2.Size = New System.Drawing.Size(89, 20)
        Me.txtName2.TabIndex = 4
        Me.txtName2.Text = ""
        Me.ToolTip1.SetToolTip(Me.txtName2, "名を漢字で入力して下さい")
        '
        'txtName1
        '
        Me.txtName1.AcceptsReturn = True
        Me.txtName1.AutoSize = False
        Me.txtName1.BackColor = System.Drawing.SystemColors.Window
        Me.txtName1.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtName1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtName1.Location = New System.Drawing.Point(111, 39)
        Me.txtName1.MaxLength = 0
        Me.txtName1.Name = "txtName1"
        Me.txtName1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtName1.Size = New System.Drawing.Size(89, 20)
        Me.txtName1.TabIndex = 3
        Me.txtName1.Text = "なまえ"
        Me.ToolTip1.SetToolTip(Me.txtName1, "氏を漢字で入力して下さい")
        '
        'txtAddress3
        '
        Me.txtAddress3.AcceptsReturn = True
        Me.txtAddress3.AutoSize = False
        Me.txtAddress3.BackColor = System.Drawing.SystemColors.Window
        Me.txtAddress3.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtAddress3.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtAddress3.Location = New System.Drawing.Point(160, 191)
        Me.txtAddress3.MaxLength = 0
        Me.txtAddress3.Name = "txtAddress3"
        Me.txtAddress3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtAddress3.Size = New System.Drawing.Size(424, 21)
        Me.txtAddress3.TabIndex = 36
        Me.txtAddress3.Text = ""
        Me.ToolTip1.SetToolTip(Me.txtAddress3, "住所を入力して下さい")
        '
        'txtAddress2
        '
        Me.txtAddress2.AcceptsReturn = True
        Me.txtAddress2.AutoSize = False
        Me.txtAddress2.BackColor = System.Drawing.SystemColors.Window
        Me.txtAddress2.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtAddress2.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtAddress2.Location = New System.Drawing.Point(160, 150)
        Me.txtAddress2.MaxLength = 0
        Me.txtAddress2.Name = "txtAddress2"
        Me.txtAddress2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtAddress2.Size = New System.Drawing.Size(425, 20)
        Me.txtAddress2.TabIndex = 35
        Me.txtAddress2.Text = ""
        Me.ToolTip1.SetToolTip(Me.txtAddress2, "住所を入力して下さい")
        '
        'txtAddress1
        '
        Me.txtAddress1.AcceptsReturn = True
        Me.txtAddress1.AutoSize = False
        Me.txtAddress1.BackColor = System.Drawing.SystemColors.Window
        Me.txtAddress1.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtAddress1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtAddress1.Location = New System.Drawing.Point(160, 109)
        Me.txtAddress1.MaxLength = 0
        Me.txtAddress1.Name = "txtAddress1"
        Me.txtAddress1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtAddress1.Size = New System.Drawing.Size(424, 20)
        Me.txtAddress1.TabIndex = 34
        Me.txtAddress1.Text = ""
        Me.ToolTip1.SetToolTip(Me.txtAddress1, "住所を入力して下さい")
        '
        'cmbPref
        '
        Me.cmbPref.BackColor = System.Drawing.SystemColors.Window
        Me.cmbPref.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmbPref.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cmbPref.Location = New System.Drawing.Point(124, 65)
        Me.cmbPref.Name = "cmbPref"
        Me.cmbPref.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmbPref.Size = New System.Drawing.Size(118, 20)
        Me.cmbPref.TabIndex = 33
        Me.ToolTip1.SetToolTip(Me.cmbPref, "都道府県を選択して下さい")
        '
        'txtZip2
        '
        Me.txtZip2.AcceptsReturn = True
        Me.txtZip2.AutoSize = False
        Me.txtZip2.BackColor = System.Drawing.SystemColors.Window
        Me.txtZip2.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtZip2.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtZip2.Location = New System.Drawing.Point(224, 28)
        Me.txtZip2.MaxLength = 0
        Me.txtZip2.Name = "txtZip2"
        Me.txtZip2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtZip2.Size = New System.Drawing.Size(81, 20)
        Me.txtZip2.TabIndex = 32
        Me.txtZip2.Text = ""
        Me.ToolTip1.SetToolTip(Me.txtZip2, "郵便番号を入力して下さい")
        '
        'txtZip1
        '
        Me.txtZip1.AcceptsReturn = True
        Me.txtZip1.AutoSize = False
        Me.txtZip1.BackColor = System.Drawing.SystemColors.Window
        Me.txtZip1.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtZip1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtZip1.Location = New System.Drawing.Point(124, 28)
        Me.txtZip1.MaxLength = 0
        Me.txtZip1.Name = "txtZip1"
        Me.txtZip1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtZip1.Size = New System.Drawing.Size(81, 20)
        Me.txtZip1.TabIndex = 31
        Me.txtZip1.Text = ""
        Me.ToolTip1.SetToolTip(Me.txtZip1, "郵便番号を入力して下さい")
        '
        'cmbAddress
        '
        Me.cmbAddress.BackColor = System.Drawing.SystemColors.Window
        Me.cmbAddress.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmbAddress.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbAddress.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cmbAddress.Location = New System.Drawing.Point(373, 39)
        Me.cmbAddress.Name = "cmbAddress"
        Me.cmbAddress.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmbAddress.Size = New System.Drawing.Size(271, 20)
        Me.cmbAddress.TabIndex = 18
        Me.ToolTip1.SetToolTip(Me.cmbAddress, "住所番号を選んでください")
        '
        'cmbPerson
        '
        Me.cmbPerson.BackColor = System.Drawing.SystemColors.Window
        Me.cmbPerson.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmbPerson.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPerson.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cmbPerson.Location = New System.Drawing.Point(66, 6)
        Me.cmbPerson.Name = "cmbPerson"
        Me.cmbPerson.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmbPerson.Size = New System.Drawing.Size(218, 20)
        Me.cmbPerson.TabIndex = 39
        Me.ToolTip1.SetToolTip(Me.cmbPerson, "あなたの他に９人分の登録ができます")
        '
        'txtMTel3
        '
        Me.txtMTel3.AcceptsReturn = True
        Me.txtMTel3.AutoSize = False
        Me.txtMTel3.BackColor = System.Drawing.SystemColors.Window
        Me.txtMTel3.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtMTel3.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtMTel3.Location = New System.Drawing.Point(551, 134)
        Me.txtMTel3.MaxLength = 0
        Me.txtMTel3.Name = "txtMTel3"
        Me.txtMTel3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtMTel3.Size = New System.Drawing.Size(54, 20)
        Me.txtMTel3.TabIndex = 26
        Me.txtMTel3.Text = ""
        Me.ToolTip1.SetToolTip(Me.txtMTel3, "FAXを入力して下さい")
        '
        'txtMTel2
        '
        Me.txtMTel2.AcceptsReturn = True
        Me.txtMTel2.AutoSize = False
        Me.txtMTel2.BackColor = System.Drawing.SystemColors.Window
        Me.txtMTel2.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtMTel2.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtMTel2.Location = New System.Drawing.Point(467, 134)
        Me.txtMTel2.MaxLength = 0
        Me.txtMTel2.Name = "txtMTel2"
        Me.txtMTel2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtMTel2.Size = New System.Drawing.Size(54, 20)
        Me.txtMTel2.TabIndex = 25
        Me.txtMTel2.Text = ""
        Me.ToolTip1.SetToolTip(Me.txtMTel2, "FAXを入力して下さい")
        '
        'txtMTel1
        '
        Me.txtMTel1.AcceptsReturn = True
        Me.txtMTel1.AutoSize = False
        Me.txtMTel1.BackColor = System.Drawing.SystemColors.Window
        Me.txtMTel1.CharacterCasing = System.Windows.Forms.CharacterCasing.Lower
        Me.txtMTel1.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtMTel1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtMTel1.Location = New System.Drawing.Point(379, 134)
        Me.txtMTel1.MaxLength = 0
        Me.txtMTel1.Name = "txtMTel1"
        Me.txtMTel1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtMTel1.Size = New System.Drawing.Size(54, 20)
        Me.txtMTel1.TabIndex = 24
        Me.txtMTel1.Text = ""
        Me.ToolTip1.SetToolTip(Me.txtMTel1, "FAXを入力して下さい")
        '
        'txtMEmail1
        '
        Me.txtMEmail1.AcceptsReturn = True
        Me.txtMEmail1.AutoSize = False
        Me.txtMEmail1.BackColor = System.Drawing.SystemColors.Window
        Me.txtMEmail1.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtMEmail1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtMEmail1.Location = New System.Drawing.Point(389, 192)
        Me.txtMEmail1.MaxLength = 0
        Me.txtMEmail1.Name = "txtMEmail1"
        Me.txtMEmail1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtMEmail1.Size = New System.Drawing.Size(105, 21)
        Me.txtMEmail1.TabIndex = 29
        Me.txtMEmail1.Text = ""
        Me.ToolTip1.SetToolTip(Me.txtMEmail1, "携帯メールアドレスを入力して下さい")
        '
        'cmbMEmail2
        '
        Me.cmbMEmail2.Items.AddRange(New Object() {"docomo.ne.jp", "ezweb.ne.jp", "t.vodafone.ne.jp", "d.vodafone.ne.jp", "h.vodafone.ne.jp", "p.vodafone.ne.jp", "r.vodafone.ne.jp", "c.vodafone.ne.jp", "k.vodafone.ne.jp", "n.vodafone.ne.jp", "s.vodafone.ne.jp", "q.vodafone.ne.jp", "b2.ezweb.ne.jp", "c2.ezweb.ne.jp", "c4.ezweb.ne.jp", "e2.ezweb.ne.jp", "e4.ezweb.ne.jp", "t2.ezweb.ne.jp", "t3.ezweb.ne.jp", "t4.ezweb.ne.jp", "t5.ezweb.ne.jp", "t6.ezweb.ne.jp", "t7.ezweb.ne.jp", "t8.ezweb.ne.jp", "t9.ezweb.ne.jp", "sky.tu-ka.ne.jp", "aa.sky.tkc.ne.jp", "sky.tkk.ne.jp", "sky.tkc.ne.jp", "eza.ido.ne.jp", "ezb.ido.ne.jp", "ezc.ido.ne.jp", "ezd.ido.ne.jp", "eze.ido.ne.jp", "ezf.ido.ne.jp", "ezg.ido.ne.jp", "ezh.ido.ne.jp", "ezi.ido.ne.jp", "ezj.ido.ne.jp", "ezk.ido.ne.jp", "ezl.ido.ne.jp", "ezm.ido.ne.jp", "ezn.ido.ne.jp", "ezo.ido.ne.jp", "ezp.ido.ne.jp", "ezq.ido.ne.jp", "ezr.ido.ne.jp", "ezs.ido.ne.jp", "ezt.ido.ne.jp", "ezu.ido.ne.jp", "ezv.ido.ne.jp", "ezw.ido.ne.jp", "ezx.ido.ne.jp", "ezy.ido.ne.jp", "ezz.ido.ne.jp"})
        Me.cmbMEmail2.Location = New System.Drawing.Point(509, 192)
        Me.cmbMEmail2.Name = "cmbMEmail2"
        Me.cmbMEmail2.Size = New System.Drawing.Size(140, 20)
        Me.cmbMEmail2.TabIndex = 30
        Me.ToolTip1.SetToolTip(Me.cmbMEmail2, "携帯メールアドレスを選択または入力していください")
        '
        'txtAddress4
        '
        Me.txtAddress4.AcceptsReturn = True
        Me.txtAddress4.AutoSize = False
        Me.txtAddress4.BackColor = System.Drawing.SystemColors.Window
        Me.txtAddress4.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtAddress4.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtAddress4.Location = New System.Drawing.Point(160, 235)
        Me.txtAddress4.MaxLength = 0
        Me.txtAddress4.Name = "txtAddress4"
        Me.txtAddress4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtAddress4.Size = New System.Drawing.Size(424, 21)
        Me.txtAddress4.TabIndex = 71
        Me.txtAddress4.Text = ""
        Me.ToolTip1.SetToolTip(Me.txtAddress4, "住所を入力して下さい")
        '
        'txtID
        '
        Me.txtID.AcceptsReturn = True
        Me.txtID.AutoSize = False
        Me.txtID.BackColor = System.Drawing.SystemColors.Window
        Me.txtID.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtID.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtID.Location = New System.Drawing.Point(389, 219)
        Me.txtID.MaxLength = 0
        Me.txtID.Name = "txtID"
        Me.txtID.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtID.Size = New System.Drawing.Size(105, 21)
        Me.txtID.TabIndex = 31
        Me.txtID.Text = ""
        Me.ToolTip1.SetToolTip(Me.txtID, "メイルアドレスを入力して下さい")
        '
        'txtPassword
        '
        Me.txtPassword.AcceptsReturn = True
        Me.txtPassword.AutoSize = False
        Me.txtPassword.BackColor = System.Drawing.SystemColors.Window
        Me.txtPassword.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtPassword.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtPassword.Location = New System.Drawing.Point(389, 245)
        Me.txtPassword.MaxLength = 0
        Me.txtPassword.Name = "txtPassword"
        Me.txtPassword.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtPassword.Size = New System.Drawing.Size(105, 21)
        Me.txtPassword.TabIndex = 32
        Me.txtPassword.Text = ""
        Me.ToolTip1.SetToolTip(Me.txtPassword, "メイルアドレスを入力して下さい")
        '
        '_cmdTab_2
        '
        Me._cmdTab_2.BackColor = System.Drawing.SystemColors.Control
        Me._cmdTab_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._cmdTab_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdTab.SetIndex(Me._cmdTab_2, CType(2, Short))
        Me._cmdTab_2.Location = New System.Drawing.Point(108, 7)
        Me._cmdTab_2.Name = "_cmdTab_2"
        Me._cmdTab_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cmdTab_2.Size = New System.Drawing.Size(85, 31)
        Me._cmdTab_2.TabIndex = 72
        Me._cmdTab_2.Text = "住所"
        Me._cmdTab_2.Visible = False
        '
        '_cmdTab_1
        '
        Me._cmdTab_1.BackColor = System.Drawing.SystemColors.Control
        Me._cmdTab_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._cmdTab_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdTab.SetIndex(Me._cmdTab_1, CType(1, Short))
        Me._cmdTab_1.Location = New System.Drawing.Point(16, 7)
        Me._cmdTab_1.Name = "_cmdTab_1"
        Me._cmdTab_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cmdTab_1.Size = New System.Drawing.Size(85, 31)
        Me._cmdTab_1.TabIndex = 71
        Me._cmdTab_1.Text = "個人情報"
        Me._cmdTab_1.Visible = False
        '
        '_frames_3
        '
        Me._frames_3.BackColor = System.Drawing.SystemColors.Control
        Me._frames_3.Controls.Add(Me.txtInput)
        Me._frames_3.Controls.Add(Me.lstValues)
        Me._frames_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.frames.SetIndex(Me._frames_3, CType(3, Short))
        Me._frames_3.Location = New System.Drawing.Point(-20000, 66)
        Me._frames_3.Name = "_frames_3"
        Me._frames_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._frames_3.Size = New System.Drawing.Size(415, 356)
        Me._frames_3.TabIndex = 62
        Me._frames_3.TabStop = False
        Me._frames_3.Text = "Frames3"
        Me._frames_3.Visible = False
        '
        'cmdCancel
        '
        Me.cmdCancel.BackColor = System.Drawing.SystemColors.Control
        Me.cmdCancel.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdCancel.Location = New System.Drawing.Point(576, 344)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdCancel.Size = New System.Drawing.Size(85, 24)
        Me.cmdCancel.TabIndex = 61
        Me.cmdCancel.Text = "キャンセル"
        '
        'cmdOK
        '
        Me.cmdOK.BackColor = System.Drawing.SystemColors.Control
        Me.cmdOK.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdOK.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdOK.Location = New System.Drawing.Point(472, 344)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdOK.Size = New System.Drawing.Size(85, 24)
        Me.cmdOK.TabIndex = 60
        Me.cmdOK.Text = "登録"
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Controls.Add(Me.TabPage3)
        Me.TabControl1.Location = New System.Drawing.Point(0, 0)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(664, 336)
        Me.TabControl1.TabIndex = 73
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.Label18)
        Me.TabPage1.Controls.Add(Me.cmbPerson)
        Me.TabPage1.Controls.Add(Me._frames_1)
        Me.TabPage1.Location = New System.Drawing.Point(4, 21)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Size = New System.Drawing.Size(656, 311)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "ユーザ情報"
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(10, 9)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(54, 15)
        Me.Label18.TabIndex = 40
        Me.Label18.Text = "個人番号"
        '
        '_frames_1
        '
        Me._frames_1.BackColor = System.Drawing.SystemColors.Control
        Me._frames_1.Controls.Add(Me.Label29)
        Me._frames_1.Controls.Add(Me.Label28)
        Me._frames_1.Controls.Add(Me.txtPassword)
        Me._frames_1.Controls.Add(Me.txtID)
        Me._frames_1.Controls.Add(Me.Label27)
        Me._frames_1.Controls.Add(Me.Label26)
        Me._frames_1.Controls.Add(Me.cmbMEmail2)
        Me._frames_1.Controls.Add(Me.txtMEmail1)
        Me._frames_1.Controls.Add(Me.Label23)
        Me._frames_1.Controls.Add(Me.Label24)
        Me._frames_1.Controls.Add(Me.txtMTel3)
        Me._frames_1.Controls.Add(Me.txtMTel2)
        Me._frames_1.Controls.Add(Me.txtMTel1)
        Me._frames_1.Controls.Add(Me.Label20)
        Me._frames_1.Controls.Add(Me.Label21)
        Me._frames_1.Controls.Add(Me.Label22)
        Me._frames_1.Controls.Add(Me.txtDisplayName)
        Me._frames_1.Controls.Add(Me.cmbMarriage)
        Me._frames_1.Controls.Add(Me.cmbAddress)
        Me._frames_1.Controls.Add(Me.txtHandleName)
        Me._frames_1.Controls.Add(Me.fraUserIcon)
        Me._frames_1.Controls.Add(Me.txtNameRome2)
        Me._frames_1.Controls.Add(Me.txtNameRome1)
        Me._frames_1.Controls.Add(Me.chkVisible)
        Me._frames_1.Controls.Add(Me.txtFax3)
        Me._frames_1.Controls.Add(Me.txtFax2)
        Me._frames_1.Controls.Add(Me.txtFax1)
        Me._frames_1.Controls.Add(Me.txtTel3)
        Me._frames_1.Controls.Add(Me.txtTel2)
        Me._frames_1.Controls.Add(Me.txtTel1)
        Me._frames_1.Controls.Add(Me.cmbSex)
        Me._frames_1.Controls.Add(Me.cmbJob2)
        Me._frames_1.Controls.Add(Me.cmbJob1)
        Me._frames_1.Controls.Add(Me.txtEmail2)
        Me._frames_1.Controls.Add(Me.txtEmail1)
        Me._frames_1.Controls.Add(Me.txtBirthDay)
        Me._frames_1.Controls.Add(Me.txtBirthMonth)
        Me._frames_1.Controls.Add(Me.txtBirthYear)
        Me._frames_1.Controls.Add(Me.txtNameKana1)
        Me._frames_1.Controls.Add(Me.txtNameKana2)
        Me._frames_1.Controls.Add(Me.txtName2)
        Me._frames_1.Controls.Add(Me.txtName1)
        Me._frames_1.Controls.Add(Me.Label17)
        Me._frames_1.Controls.Add(Me.Label16)
        Me._frames_1.Controls.Add(Me.Label14)
        Me._frames_1.Controls.Add(Me.Label13)
        Me._frames_1.Controls.Add(Me.Label12)
        Me._frames_1.Controls.Add(Me._Label5_8)
        Me._frames_1.Controls.Add(Me.Label11)
        Me._frames_1.Controls.Add(Me._Label5_7)
        Me._frames_1.Controls.Add(Me._Label5_6)
        Me._frames_1.Controls.Add(Me._Label7_6)
        Me._frames_1.Controls.Add(Me._Label5_5)
        Me._frames_1.Controls.Add(Me._Label5_4)
        Me._frames_1.Controls.Add(Me._Label7_3)
        Me._frames_1.Controls.Add(Me.Label10)
        Me._frames_1.Controls.Add(Me._Label7_2)
        Me._frames_1.Controls.Add(Me._Label5_3)
        Me._frames_1.Controls.Add(Me._Label7_1)
        Me._frames_1.Controls.Add(Me._Label5_2)
        Me._frames_1.Controls.Add(Me._Label5_1)
        Me._frames_1.Controls.Add(Me.Label9)
        Me._frames_1.Controls.Add(Me.Label8)
        Me._frames_1.Controls.Add(Me._Label7_0)
        Me._frames_1.Controls.Add(Me.Label6)
        Me._frames_1.Controls.Add(Me._Label5_0)
        Me._frames_1.Controls.Add(Me.Label4)
        Me._frames_1.Controls.Add(Me.Label3)
        Me._frames_1.Controls.Add(Me.Label2)
        Me._frames_1.Controls.Add(Me.Label1)
        Me._frames_1.Controls.Add(Me.Line2)
        Me._frames_1.Controls.Add(Me.Line1)
        Me._frames_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._frames_1.Location = New System.Drawing.Point(0, 30)
        Me._frames_1.Name = "_frames_1"
        Me._frames_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._frames_1.Size = New System.Drawing.Size(654, 280)
        Me._frames_1.TabIndex = 38
        Me._frames_1.TabStop = False
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.BackColor = System.Drawing.SystemColors.Control
        Me.Label27.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label27.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label27.Location = New System.Drawing.Point(322, 249)
        Me.Label27.Name = "Label27"
        Me.Label27.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label27.Size = New System.Drawing.Size(53, 15)
        Me.Label27.TabIndex = 97
        Me.Label27.Text = "パスワード"
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.BackColor = System.Drawing.SystemColors.Control
        Me.Label26.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label26.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label26.Location = New System.Drawing.Point(322, 221)
        Me.Label26.Name = "Label26"
        Me.Label26.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label26.Size = New System.Drawing.Size(16, 15)
        Me.Label26.TabIndex = 96
        Me.Label26.Text = "ID"
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.BackColor = System.Drawing.SystemColors.Control
        Me.Label23.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label23.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label23.Location = New System.Drawing.Point(496, 196)
        Me.Label23.Name = "Label23"
        Me.Label23.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label23.Size = New System.Drawing.Size(13, 15)
        Me.Label23.TabIndex = 95
        Me.Label23.Text = "@"
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.BackColor = System.Drawing.SystemColors.Control
        Me.Label24.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label24.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label24.Location = New System.Drawing.Point(322, 196)
        Me.Label24.Name = "Label24"
        Me.Label24.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label24.Size = New System.Drawing.Size(60, 15)
        Me.Label24.TabIndex = 94
        Me.Label24.Text = "携帯ｱﾄﾞﾚｽ"
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.BackColor = System.Drawing.SystemColors.Control
        Me.Label20.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label20.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label20.Location = New System.Drawing.Point(535, 142)
        Me.Label20.Name = "Label20"
        Me.Label20.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label20.Size = New System.Drawing.Size(11, 15)
        Me.Label20.TabIndex = 26
        Me.Label20.Text = "-"
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.BackColor = System.Drawing.SystemColors.Control
        Me.Label21.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label21.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label21.Location = New System.Drawing.Point(447, 142)
        Me.Label21.Name = "Label21"
        Me.Label21.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label21.Size = New System.Drawing.Size(11, 15)
        Me.Label21.TabIndex = 25
        Me.Label21.Text = "-"
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.BackColor = System.Drawing.SystemColors.Control
        Me.Label22.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label22.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label22.Location = New System.Drawing.Point(319, 138)
        Me.Label22.Name = "Label22"
        Me.Label22.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label22.Size = New System.Drawing.Size(54, 15)
        Me.Label22.TabIndex = 0
        Me.Label22.Text = "携帯番号"
        '
        'cmbMarriage
        '
        Me.cmbMarriage.BackColor = System.Drawing.SystemColors.Window
        Me.cmbMarriage.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmbMarriage.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbMarriage.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cmbMarriage.Location = New System.Drawing.Point(185, 161)
        Me.cmbMarriage.Name = "cmbMarriage"
        Me.cmbMarriage.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmbMarriage.Size = New System.Drawing.Size(85, 20)
        Me.cmbMarriage.TabIndex = 11
        '
        'fraUserIcon
        '
        Me.fraUserIcon.BackColor = System.Drawing.SystemColors.Control
        Me.fraUserIcon.Controls.Add(Me.txtIconFileName)
        Me.fraUserIcon.Controls.Add(Me.cmdNextIcon)
        Me.fraUserIcon.Controls.Add(Me._optIcon_0)
        Me.fraUserIcon.Controls.Add(Me._optIcon_1)
        Me.fraUserIcon.Controls.Add(Me._Label7_12)
        Me.fraUserIcon.Controls.Add(Me.imgIcon)
        Me.fraUserIcon.Controls.Add(Me._Label7_11)
        Me.fraUserIcon.ForeColor = System.Drawing.SystemColors.ControlText
        Me.fraUserIcon.Location = New System.Drawing.Point(-20320, 188)
        Me.fraUserIcon.Name = "fraUserIcon"
        Me.fraUserIcon.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.fraUserIcon.Size = New System.Drawing.Size(340, 101)
        Me.fraUserIcon.TabIndex = 76
        Me.fraUserIcon.TabStop = False
        Me.fraUserIcon.Text = "ユーザボタンのアイコン設定"
        Me.fraUserIcon.Visible = False
        '
        'cmdNextIcon
        '
        Me.cmdNextIcon.BackColor = System.Drawing.SystemColors.Control
        Me.cmdNextIcon.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdNextIcon.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdNextIcon.Location = New System.Drawing.Point(140, 33)
        Me.cmdNextIcon.Name = "cmdNextIcon"
        Me.cmdNextIcon.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdNextIcon.Size = New System.Drawing.Size(85, 27)
        Me.cmdNextIcon.TabIndex = 28
        Me.cmdNextIcon.Text = "次のアイコン"
        '
        '_optIcon_0
        '
        Me._optIcon_0.BackColor = System.Drawing.SystemColors.Control
        Me._optIcon_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._optIcon_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._optIcon_0.Location = New System.Drawing.Point(12, 37)
        Me._optIcon_0.Name = "_optIcon_0"
        Me._optIcon_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._optIcon_0.Size = New System.Drawing.Size(17, 19)
        Me._optIcon_0.TabIndex = 26
        Me._optIcon_0.TabStop = True
        '
        '_optIcon_1
        '
        Me._optIcon_1.BackColor = System.Drawing.SystemColors.Control
        Me._optIcon_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._optIcon_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._optIcon_1.Location = New System.Drawing.Point(12, 70)
        Me._optIcon_1.Name = "_optIcon_1"
        Me._optIcon_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._optIcon_1.Size = New System.Drawing.Size(17, 20)
        Me._optIcon_1.TabIndex = 27
        Me._optIcon_1.TabStop = True
        '
        '_Label7_12
        '
        Me._Label7_12.AutoSize = True
        Me._Label7_12.BackColor = System.Drawing.SystemColors.Control
        Me._Label7_12.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label7_12.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label7_12.Location = New System.Drawing.Point(32, 74)
        Me._Label7_12.Name = "_Label7_12"
        Me._Label7_12.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label7_12.Size = New System.Drawing.Size(73, 15)
        Me._Label7_12.TabIndex = 78
        Me._Label7_12.Text = "ｱｲｺﾝﾌｧｲﾙ名"
        '
        'imgIcon
        '
        Me.imgIcon.Cursor = System.Windows.Forms.Cursors.Default
        Me.imgIcon.Location = New System.Drawing.Point(12, 15)
        Me.imgIcon.Name = "imgIcon"
        Me.imgIcon.Size = New System.Drawing.Size(16, 15)
        Me.imgIcon.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.imgIcon.TabIndex = 79
        Me.imgIcon.TabStop = False
        '
        '_Label7_11
        '
        Me._Label7_11.AutoSize = True
        Me._Label7_11.BackColor = System.Drawing.SystemColors.Control
        Me._Label7_11.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label7_11.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label7_11.Location = New System.Drawing.Point(32, 41)
        Me._Label7_11.Name = "_Label7_11"
        Me._Label7_11.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label7_11.Size = New System.Drawing.Size(87, 15)
        Me._Label7_11.TabIndex = 77
        Me._Label7_11.Text = "組み込みアイコン"
        '
        'cmbSex
        '
        Me.cmbSex.BackColor = System.Drawing.SystemColors.Window
        Me.cmbSex.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmbSex.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbSex.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cmbSex.Location = New System.Drawing.Point(63, 161)
        Me.cmbSex.Name = "cmbSex"
        Me.cmbSex.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmbSex.Size = New System.Drawing.Size(73, 20)
        Me.cmbSex.TabIndex = 10
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.BackColor = System.Drawing.SystemColors.Control
        Me.Label17.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label17.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label17.Location = New System.Drawing.Point(441, 17)
        Me.Label17.Name = "Label17"
        Me.Label17.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label17.Size = New System.Drawing.Size(42, 15)
        Me.Label17.TabIndex = 83
        Me.Label17.Text = "表示名"
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.BackColor = System.Drawing.SystemColors.Control
        Me.Label16.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label16.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label16.Location = New System.Drawing.Point(152, 165)
        Me.Label16.Name = "Label16"
        Me.Label16.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label16.Size = New System.Drawing.Size(29, 15)
        Me.Label16.TabIndex = 82
        Me.Label16.Text = "結婚"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.BackColor = System.Drawing.SystemColors.Control
        Me.Label14.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label14.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label14.Location = New System.Drawing.Point(319, 43)
        Me.Label14.Name = "Label14"
        Me.Label14.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label14.Size = New System.Drawing.Size(54, 15)
        Me.Label14.TabIndex = 80
        Me.Label14.Text = "住所番号"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.BackColor = System.Drawing.SystemColors.Control
        Me.Label13.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label13.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label13.Location = New System.Drawing.Point(23, 131)
        Me.Label13.Name = "Label13"
        Me.Label13.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label13.Size = New System.Drawing.Size(141, 15)
        Me.Label13.TabIndex = 79
        Me.Label13.Text = "ハンドルネーム／ニックネーム"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.BackColor = System.Drawing.SystemColors.Control
        Me.Label12.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label12.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label12.Location = New System.Drawing.Point(23, 102)
        Me.Label12.Name = "Label12"
        Me.Label12.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label12.Size = New System.Drawing.Size(80, 15)
        Me.Label12.TabIndex = 75
        Me.Label12.Text = "氏名(ローマ字）"
        '
        '_Label5_8
        '
        Me._Label5_8.AutoSize = True
        Me._Label5_8.BackColor = System.Drawing.SystemColors.Control
        Me._Label5_8.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label5_8.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label5_8.Location = New System.Drawing.Point(259, 102)
        Me._Label5_8.Name = "_Label5_8"
        Me._Label5_8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label5_8.Size = New System.Drawing.Size(17, 15)
        Me._Label5_8.TabIndex = 74
        Me._Label5_8.Text = "名"
        Me._Label5_8.Visible = False
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.BackColor = System.Drawing.SystemColors.Control
        Me.Label11.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label11.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label11.Location = New System.Drawing.Point(111, 102)
        Me.Label11.Name = "Label11"
        Me.Label11.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label11.Size = New System.Drawing.Size(17, 15)
        Me.Label11.TabIndex = 73
        Me.Label11.Text = "氏"
        Me.Label11.Visible = False
        '
        '_Label5_7
        '
        Me._Label5_7.AutoSize = True
        Me._Label5_7.BackColor = System.Drawing.SystemColors.Control
        Me._Label5_7.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label5_7.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label5_7.Location = New System.Drawing.Point(535, 108)
        Me._Label5_7.Name = "_Label5_7"
        Me._Label5_7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label5_7.Size = New System.Drawing.Size(11, 15)
        Me._Label5_7.TabIndex = 59
        Me._Label5_7.Text = "-"
        '
        '_Label5_6
        '
        Me._Label5_6.AutoSize = True
        Me._Label5_6.BackColor = System.Drawing.SystemColors.Control
        Me._Label5_6.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label5_6.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label5_6.Location = New System.Drawing.Point(447, 108)
        Me._Label5_6.Name = "_Label5_6"
        Me._Label5_6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label5_6.Size = New System.Drawing.Size(11, 15)
        Me._Label5_6.TabIndex = 58
        Me._Label5_6.Text = "-"
        '
        '_Label7_6
        '
        Me._Label7_6.AutoSize = True
        Me._Label7_6.BackColor = System.Drawing.SystemColors.Control
        Me._Label7_6.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label7_6.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label7_6.Location = New System.Drawing.Point(319, 104)
        Me._Label7_6.Name = "_Label7_6"
        Me._Label7_6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label7_6.Size = New System.Drawing.Size(51, 15)
        Me._Label7_6.TabIndex = 57
        Me._Label7_6.Text = "FAX番号"
        '
        '_Label5_5
        '
        Me._Label5_5.AutoSize = True
        Me._Label5_5.BackColor = System.Drawing.SystemColors.Control
        Me._Label5_5.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label5_5.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label5_5.Location = New System.Drawing.Point(535, 74)
        Me._Label5_5.Name = "_Label5_5"
        Me._Label5_5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label5_5.Size = New System.Drawing.Size(11, 15)
        Me._Label5_5.TabIndex = 56
        Me._Label5_5.Text = "-"
        '
        '_Label5_4
        '
        Me._Label5_4.AutoSize = True
        Me._Label5_4.BackColor = System.Drawing.SystemColors.Control
        Me._Label5_4.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label5_4.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label5_4.Location = New System.Drawing.Point(447, 74)
        Me._Label5_4.Name = "_Label5_4"
        Me._Label5_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label5_4.Size = New System.Drawing.Size(11, 15)
        Me._Label5_4.TabIndex = 55
        Me._Label5_4.Text = "-"
        '
        '_Label7_3
        '
        Me._Label7_3.AutoSize = True
        Me._Label7_3.BackColor = System.Drawing.SystemColors.Control
        Me._Label7_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label7_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label7_3.Location = New System.Drawing.Point(319, 71)
        Me._Label7_3.Name = "_Label7_3"
        Me._Label7_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label7_3.Size = New System.Drawing.Size(54, 15)
        Me._Label7_3.TabIndex = 54
        Me._Label7_3.Text = "電話番号"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.BackColor = System.Drawing.SystemColors.Control
        Me.Label10.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label10.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label10.Location = New System.Drawing.Point(23, 165)
        Me.Label10.Name = "Label10"
        Me.Label10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label10.Size = New System.Drawing.Size(29, 15)
        Me.Label10.TabIndex = 53
        Me.Label10.Text = "性別"
        '
        '_Label7_2
        '
        Me._Label7_2.AutoSize = True
        Me._Label7_2.BackColor = System.Drawing.SystemColors.Control
        Me._Label7_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label7_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label7_2.Location = New System.Drawing.Point(23, 231)
        Me._Label7_2.Name = "_Label7_2"
        Me._Label7_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label7_2.Size = New System.Drawing.Size(29, 15)
        Me._Label7_2.TabIndex = 51
        Me._Label7_2.Text = "職業"
        '
        '_Label5_3
        '
        Me._Label5_3.AutoSize = True
        Me._Label5_3.BackColor = System.Drawing.SystemColors.Control
        Me._Label5_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label5_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label5_3.Location = New System.Drawing.Point(495, 168)
        Me._Label5_3.Name = "_Label5_3"
        Me._Label5_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label5_3.Size = New System.Drawing.Size(13, 15)
        Me._Label5_3.TabIndex = 50
        Me._Label5_3.Text = "@"
        '
        '_Label7_1
        '
        Me._Label7_1.AutoSize = True
        Me._Label7_1.BackColor = System.Drawing.SystemColors.Control
        Me._Label7_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label7_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label7_1.Location = New System.Drawing.Point(321, 168)
        Me._Label7_1.Name = "_Label7_1"
        Me._Label7_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label7_1.Size = New System.Drawing.Size(63, 15)
        Me._Label7_1.TabIndex = 49
        Me._Label7_1.Text = "EMailｱﾄﾞﾚｽ"
        '
        '_Label5_2
        '
        Me._Label5_2.AutoSize = True
        Me._Label5_2.BackColor = System.Drawing.SystemColors.Control
        Me._Label5_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label5_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label5_2.Location = New System.Drawing.Point(299, 177)
        Me._Label5_2.Name = "_Label5_2"
        Me._Label5_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label5_2.Size = New System.Drawing.Size(17, 15)
        Me._Label5_2.TabIndex = 48
        Me._Label5_2.Text = "日"
        '
        '_Label5_1
        '
        Me._Label5_1.AutoSize = True
        Me._Label5_1.BackColor = System.Drawing.SystemColors.Control
        Me._Label5_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label5_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label5_1.Location = New System.Drawing.Point(231, 198)
        Me._Label5_1.Name = "_Label5_1"
        Me._Label5_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label5_1.Size = New System.Drawing.Size(17, 15)
        Me._Label5_1.TabIndex = 47
        Me._Label5_1.Text = "月"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.BackColor = System.Drawing.SystemColors.Control
        Me.Label9.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label9.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label9.Location = New System.Drawing.Point(163, 198)
        Me.Label9.Name = "Label9"
        Me.Label9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label9.Size = New System.Drawing.Size(17, 15)
        Me.Label9.TabIndex = 46
        Me.Label9.Text = "年"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.BackColor = System.Drawing.SystemColors.Control
        Me.Label8.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label8.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label8.Location = New System.Drawing.Point(83, 198)
        Me.Label8.Name = "Label8"
        Me.Label8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label8.Size = New System.Drawing.Size(29, 15)
        Me.Label8.TabIndex = 45
        Me.Label8.Text = "西暦"
        '
        '_Label7_0
        '
        Me._Label7_0.AutoSize = True
        Me._Label7_0.BackColor = System.Drawing.SystemColors.Control
        Me._Label7_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label7_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label7_0.Location = New System.Drawing.Point(23, 198)
        Me._Label7_0.Name = "_Label7_0"
        Me._Label7_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label7_0.Size = New System.Drawing.Size(54, 15)
        Me._Label7_0.TabIndex = 44
        Me._Label7_0.Text = "生年月日"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.BackColor = System.Drawing.SystemColors.Control
        Me.Label6.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label6.Location = New System.Drawing.Point(111, 72)
        Me.Label6.Name = "Label6"
        Me.Label6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label6.Size = New System.Drawing.Size(17, 15)
        Me.Label6.TabIndex = 43
        Me.Label6.Text = "氏"
        Me.Label6.Visible = False
        '
        '_Label5_0
        '
        Me._Label5_0.AutoSize = True
        Me._Label5_0.BackColor = System.Drawing.SystemColors.Control
        Me._Label5_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label5_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label5_0.Location = New System.Drawing.Point(259, 72)
        Me._Label5_0.Name = "_Label5_0"
        Me._Label5_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label5_0.Size = New System.Drawing.Size(17, 15)
        Me._Label5_0.TabIndex = 42
        Me._Label5_0.Text = "名"
        Me._Label5_0.Visible = False
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.SystemColors.Control
        Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label4.Location = New System.Drawing.Point(23, 72)
        Me.Label4.Name = "Label4"
        Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label4.Size = New System.Drawing.Size(81, 15)
        Me.Label4.TabIndex = 41
        Me.Label4.Text = "氏名（ひらがな）"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.SystemColors.Control
        Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3.Location = New System.Drawing.Point(23, 43)
        Me.Label3.Name = "Label3"
        Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label3.Size = New System.Drawing.Size(66, 15)
        Me.Label3.TabIndex = 40
        Me.Label3.Text = "氏名（漢字）"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.SystemColors.Control
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(259, 43)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(17, 15)
        Me.Label2.TabIndex = 39
        Me.Label2.Text = "名"
        Me.Label2.Visible = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.SystemColors.Control
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(111, 43)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(17, 15)
        Me.Label1.TabIndex = 38
        Me.Label1.Text = "氏"
        Me.Label1.Visible = False
        '
        'Line2
        '
        Me.Line2.BackColor = System.Drawing.Color.White
        Me.Line2.Location = New System.Drawing.Point(116, 433)
        Me.Line2.Name = "Line2"
        Me.Line2.Size = New System.Drawing.Size(360, 1)
        Me.Line2.TabIndex = 84
        Me.Line2.Visible = False
        '
        'Line1
        '
        Me.Line1.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.Line1.Location = New System.Drawing.Point(116, 432)
        Me.Line1.Name = "Line1"
        Me.Line1.Size = New System.Drawing.Size(360, 1)
        Me.Line1.TabIndex = 85
        Me.Line1.Visible = False
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.cmbAddressSel)
        Me.TabPage2.Controls.Add(Me.Label15)
        Me.TabPage2.Controls.Add(Me._frames_2)
        Me.TabPage2.Location = New System.Drawing.Point(4, 21)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Size = New System.Drawing.Size(656, 311)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "住所"
        '
        'cmbAddressSel
        '
        Me.cmbAddressSel.BackColor = System.Drawing.SystemColors.Window
        Me.cmbAddressSel.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmbAddressSel.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbAddressSel.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cmbAddressSel.Location = New System.Drawing.Point(67, 7)
        Me.cmbAddressSel.Name = "cmbAddressSel"
        Me.cmbAddressSel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmbAddressSel.Size = New System.Drawing.Size(572, 20)
        Me.cmbAddressSel.TabIndex = 82
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.BackColor = System.Drawing.SystemColors.Control
        Me.Label15.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label15.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label15.Location = New System.Drawing.Point(8, 10)
        Me.Label15.Name = "Label15"
        Me.Label15.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label15.Size = New System.Drawing.Size(54, 15)
        Me.Label15.TabIndex = 83
        Me.Label15.Text = "住所番号"
        '
        '_frames_2
        '
        Me._frames_2.BackColor = System.Drawing.SystemColors.Control
        Me._frames_2.Controls.Add(Me.txtAddress4)
        Me._frames_2.Controls.Add(Me.Label25)
        Me._frames_2.Controls.Add(Me.txtAddress3)
        Me._frames_2.Controls.Add(Me.txtAddress2)
        Me._frames_2.Controls.Add(Me.txtAddress1)
        Me._frames_2.Controls.Add(Me.cmbPref)
        Me._frames_2.Controls.Add(Me.txtZip2)
        Me._frames_2.Controls.Add(Me.txtZip1)
        Me._frames_2.Controls.Add(Me._Label7_10)
        Me._frames_2.Controls.Add(Me._Label7_9)
        Me._frames_2.Controls.Add(Me._Label7_8)
        Me._frames_2.Controls.Add(Me._Label7_7)
        Me._frames_2.Controls.Add(Me._Label7_5)
        Me._frames_2.Controls.Add(Me._Label7_4)
        Me._frames_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me._frames_2.Location = New System.Drawing.Point(0, 30)
        Me._frames_2.Name = "_frames_2"
        Me._frames_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._frames_2.Size = New System.Drawing.Size(654, 280)
        Me._frames_2.TabIndex = 53
        Me._frames_2.TabStop = False
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.BackColor = System.Drawing.SystemColors.Control
        Me.Label25.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label25.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label25.Location = New System.Drawing.Point(32, 239)
        Me.Label25.Name = "Label25"
        Me.Label25.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label25.Size = New System.Drawing.Size(108, 15)
        Me.Label25.TabIndex = 72
        Me.Label25.Text = "マンション、ビル名など"
        '
        '_Label7_10
        '
        Me._Label7_10.AutoSize = True
        Me._Label7_10.BackColor = System.Drawing.SystemColors.Control
        Me._Label7_10.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label7_10.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label7_10.Location = New System.Drawing.Point(32, 195)
        Me._Label7_10.Name = "_Label7_10"
        Me._Label7_10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label7_10.Size = New System.Drawing.Size(29, 15)
        Me._Label7_10.TabIndex = 70
        Me._Label7_10.Text = "番地"
        '
        '_Label7_9
        '
        Me._Label7_9.AutoSize = True
        Me._Label7_9.BackColor = System.Drawing.SystemColors.Control
        Me._Label7_9.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label7_9.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label7_9.Location = New System.Drawing.Point(32, 153)
        Me._Label7_9.Name = "_Label7_9"
        Me._Label7_9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label7_9.Size = New System.Drawing.Size(69, 15)
        Me._Label7_9.TabIndex = 69
        Me._Label7_9.Text = "町村、区など"
        '
        '_Label7_8
        '
        Me._Label7_8.AutoSize = True
        Me._Label7_8.BackColor = System.Drawing.SystemColors.Control
        Me._Label7_8.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label7_8.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label7_8.Location = New System.Drawing.Point(32, 113)
        Me._Label7_8.Name = "_Label7_8"
        Me._Label7_8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label7_8.Size = New System.Drawing.Size(61, 15)
        Me._Label7_8.TabIndex = 68
        Me._Label7_8.Text = "郡市区など"
        '
        '_Label7_7
        '
        Me._Label7_7.AutoSize = True
        Me._Label7_7.BackColor = System.Drawing.SystemColors.Control
        Me._Label7_7.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label7_7.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label7_7.Location = New System.Drawing.Point(32, 68)
        Me._Label7_7.Name = "_Label7_7"
        Me._Label7_7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label7_7.Size = New System.Drawing.Size(54, 15)
        Me._Label7_7.TabIndex = 67
        Me._Label7_7.Text = "都道府県"
        '
        '_Label7_5
        '
        Me._Label7_5.AutoSize = True
        Me._Label7_5.BackColor = System.Drawing.SystemColors.Control
        Me._Label7_5.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label7_5.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label7_5.Location = New System.Drawing.Point(212, 35)
        Me._Label7_5.Name = "_Label7_5"
        Me._Label7_5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label7_5.Size = New System.Drawing.Size(11, 15)
        Me._Label7_5.TabIndex = 66
        Me._Label7_5.Text = "-"
        '
        '_Label7_4
        '
        Me._Label7_4.AutoSize = True
        Me._Label7_4.BackColor = System.Drawing.SystemColors.Control
        Me._Label7_4.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label7_4.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label7_4.Location = New System.Drawing.Point(32, 31)
        Me._Label7_4.Name = "_Label7_4"
        Me._Label7_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label7_4.Size = New System.Drawing.Size(54, 15)
        Me._Label7_4.TabIndex = 65
        Me._Label7_4.Text = "郵便番号"
        '
        'TabPage3
        '
        Me.TabPage3.Controls.Add(Me.txtSelectedComment)
        Me.TabPage3.Controls.Add(Me.lstComments)
        Me.TabPage3.Controls.Add(Me.txtComment10)
        Me.TabPage3.Controls.Add(Me.txtComment9)
        Me.TabPage3.Controls.Add(Me.txtComment8)
        Me.TabPage3.Controls.Add(Me.txtComment7)
        Me.TabPage3.Controls.Add(Me.txtComment6)
        Me.TabPage3.Controls.Add(Me.txtComment5)
        Me.TabPage3.Controls.Add(Me.txtComment4)
        Me.TabPage3.Controls.Add(Me.txtComment3)
        Me.TabPage3.Controls.Add(Me.txtComment2)
        Me.TabPage3.Controls.Add(Me.txtComment1)
        Me.TabPage3.Controls.Add(Me.Label19)
        Me.TabPage3.Location = New System.Drawing.Point(4, 21)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Size = New System.Drawing.Size(656, 311)
        Me.TabPage3.TabIndex = 2
        Me.TabPage3.Text = "コメント"
        '
        'txtSelectedComment
        '
        Me.txtSelectedComment.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtSelectedComment.Location = New System.Drawing.Point(197, 276)
        Me.txtSelectedComment.Name = "txtSelectedComment"
        Me.txtSelectedComment.Size = New System.Drawing.Size(427, 23)
        Me.txtSelectedComment.TabIndex = 12
        Me.txtSelectedComment.Tag = "5"
        Me.txtSelectedComment.Text = ""
        '
        'lstComments
        '
        Me.lstComments.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lstComments.ItemHeight = 16
        Me.lstComments.Location = New System.Drawing.Point(195, 19)
        Me.lstComments.Name = "lstComments"
        Me.lstComments.Size = New System.Drawing.Size(430, 244)
        Me.lstComments.TabIndex = 11
        '
        'txtComment10
        '
        Me.txtComment10.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtComment10.Location = New System.Drawing.Point(206, 275)
        Me.txtComment10.Name = "txtComment10"
        Me.txtComment10.Size = New System.Drawing.Size(397, 23)
        Me.txtComment10.TabIndex = 10
        Me.txtComment10.Tag = "5"
        Me.txtComment10.Text = ""
        Me.txtComment10.Visible = False
        '
        'txtComment9
        '
        Me.txtComment9.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtComment9.Location = New System.Drawing.Point(206, 247)
        Me.txtComment9.Name = "txtComment9"
        Me.txtComment9.Size = New System.Drawing.Size(397, 23)
        Me.txtComment9.TabIndex = 9
        Me.txtComment9.Tag = "4"
        Me.txtComment9.Text = ""
        Me.txtComment9.Visible = False
        '
        'txtComment8
        '
        Me.txtComment8.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtComment8.Location = New System.Drawing.Point(206, 218)
        Me.txtComment8.Name = "txtComment8"
        Me.txtComment8.Size = New System.Drawing.Size(397, 23)
        Me.txtComment8.TabIndex = 8
        Me.txtComment8.Tag = "3"
        Me.txtComment8.Text = ""
        Me.txtComment8.Visible = False
        '
        'txtComment7
        '
        Me.txtComment7.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtComment7.Location = New System.Drawing.Point(206, 189)
        Me.txtComment7.Name = "txtComment7"
        Me.txtComment7.Size = New System.Drawing.Size(397, 23)
        Me.txtComment7.TabIndex = 7
        Me.txtComment7.Tag = "2"
        Me.txtComment7.Text = ""
        Me.txtComment7.Visible = False
        '
        'txtComment6
        '
        Me.txtComment6.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtComment6.Location = New System.Drawing.Point(206, 161)
        Me.txtComment6.Name = "txtComment6"
        Me.txtComment6.Size = New System.Drawing.Size(397, 23)
        Me.txtComment6.TabIndex = 6
        Me.txtComment6.Tag = "2"
        Me.txtComment6.Text = ""
        Me.txtComment6.Visible = False
        '
        'txtComment5
        '
        Me.txtComment5.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtComment5.Location = New System.Drawing.Point(205, 131)
        Me.txtComment5.Name = "txtComment5"
        Me.txtComment5.Size = New System.Drawing.Size(397, 23)
        Me.txtComment5.TabIndex = 5
        Me.txtComment5.Tag = "5"
        Me.txtComment5.Text = ""
        Me.txtComment5.Visible = False
        '
        'txtComment4
        '
        Me.txtComment4.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtComment4.Location = New System.Drawing.Point(205, 103)
        Me.txtComment4.Name = "txtComment4"
        Me.txtComment4.Size = New System.Drawing.Size(397, 23)
        Me.txtComment4.TabIndex = 4
        Me.txtComment4.Tag = "4"
        Me.txtComment4.Text = ""
        Me.txtComment4.Visible = False
        '
        'txtComment3
        '
        Me.txtComment3.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtComment3.Location = New System.Drawing.Point(205, 74)
        Me.txtComment3.Name = "txtComment3"
        Me.txtComment3.Size = New System.Drawing.Size(397, 23)
        Me.txtComment3.TabIndex = 3
        Me.txtComment3.Tag = "3"
        Me.txtComment3.Text = ""
        Me.txtComment3.Visible = False
        '
        'txtComment2
        '
        Me.txtComment2.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtComment2.Location = New System.Drawing.Point(205, 45)
        Me.txtComment2.Name = "txtComment2"
        Me.txtComment2.Size = New System.Drawing.Size(397, 23)
        Me.txtComment2.TabIndex = 2
        Me.txtComment2.Tag = "2"
        Me.txtComment2.Text = ""
        Me.txtComment2.Visible = False
        '
        'txtComment1
        '
        Me.txtComment1.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtComment1.Location = New System.Drawing.Point(205, 17)
        Me.txtComment1.Name = "txtComment1"
        Me.txtComment1.Size = New System.Drawing.Size(397, 23)
        Me.txtComment1.TabIndex = 1
        Me.txtComment1.Tag = "2"
        Me.txtComment1.Text = ""
        Me.txtComment1.Visible = False
        '
        'Label19
        '
        Me.Label19.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label19.Location = New System.Drawing.Point(20, 14)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(165, 112)
        Me.Label19.TabIndex = 0
        Me.Label19.Text = "クリップボードのコメントを設定します。"
        '
        'Label28
        '
        Me.Label28.AutoSize = True
        Me.Label28.BackColor = System.Drawing.SystemColors.Control
        Me.Label28.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label28.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label28.Location = New System.Drawing.Point(505, 222)
        Me.Label28.Name = "Label28"
        Me.Label28.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label28.Size = New System.Drawing.Size(142, 15)
        Me.Label28.TabIndex = 98
        Me.Label28.Text = "(半角の英数字６文字以上)"
        '
        'Label29
        '
        Me.Label29.AutoSize = True
        Me.Label29.BackColor = System.Drawing.SystemColors.Control
        Me.Label29.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label29.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label29.Location = New System.Drawing.Point(505, 249)
        Me.Label29.Name = "Label29"
        Me.Label29.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label29.Size = New System.Drawing.Size(142, 15)
        Me.Label29.TabIndex = 99
        Me.Label29.Text = "(半角の英数字６文字以上)"
        '
        'frmSetupMain
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 12)
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(672, 373)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me._cmdTab_2)
        Me.Controls.Add(Me._cmdTab_1)
        Me.Controls.Add(Me._frames_3)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdOK)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Location = New System.Drawing.Point(11, 30)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmSetupMain"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "情報設定"
        Me._frames_3.ResumeLayout(False)
        CType(Me.Label5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label7, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmdTab, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.frames, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mnuFileMRU, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.optIcon, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me._frames_1.ResumeLayout(False)
        Me.fraUserIcon.ResumeLayout(False)
        Me.TabPage2.ResumeLayout(False)
        Me._frames_2.ResumeLayout(False)
        Me.TabPage3.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
#End Region
End Class
