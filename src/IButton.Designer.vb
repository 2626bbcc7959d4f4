Partial Class IButton
    Inherits System.Windows.Forms.UserControl

    'UserControl はコンポーネント一覧をクリーンアップするために dispose をオーバーライドします。
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing Then
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(Disposing)
    End Sub
    Private components As System.ComponentModel.IContainer
    Friend WithEvents lblCaptionA As System.Windows.Forms.Label
    Friend WithEvents lblCaption As System.Windows.Forms.Label
    Friend WithEvents imgPicture As System.Windows.Forms.PictureBox
    Friend WithEvents _lineRight_1 As System.Windows.Forms.Label
    Friend WithEvents _lineRight_0 As System.Windows.Forms.Label
    Friend WithEvents _lineBottom_1 As System.Windows.Forms.Label
    Friend WithEvents _lineBottom_0 As System.Windows.Forms.Label
    Friend WithEvents _lineLeft_1 As System.Windows.Forms.Label
    Friend WithEvents _lineLeft_0 As System.Windows.Forms.Label
    Friend WithEvents _lineUp_1 As System.Windows.Forms.Label
    Friend WithEvents _lineUp_0 As System.Windows.Forms.Label
    Friend WithEvents lineBottom As Microsoft.VisualBasic.Compatibility.VB6.LabelArray
    Friend WithEvents lineLeft As Microsoft.VisualBasic.Compatibility.VB6.LabelArray
    Friend WithEvents lineRight As Microsoft.VisualBasic.Compatibility.VB6.LabelArray
    Friend WithEvents lineUp As Microsoft.VisualBasic.Compatibility.VB6.LabelArray
    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    Public ToolTip1 As System.Windows.Forms.ToolTip
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(IButton))
        Me.components = New System.ComponentModel.Container
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        '
        'ToolTip1
        '
        Me.ToolTip1.Active = True
        Me.lblCaptionA = New System.Windows.Forms.Label
        Me.lblCaption = New System.Windows.Forms.Label
        Me.imgPicture = New System.Windows.Forms.PictureBox
        Me._lineRight_1 = New System.Windows.Forms.Label
        Me._lineRight_0 = New System.Windows.Forms.Label
        Me._lineBottom_1 = New System.Windows.Forms.Label
        Me._lineBottom_0 = New System.Windows.Forms.Label
        Me._lineLeft_1 = New System.Windows.Forms.Label
        Me._lineLeft_0 = New System.Windows.Forms.Label
        Me._lineUp_1 = New System.Windows.Forms.Label
        Me._lineUp_0 = New System.Windows.Forms.Label
        Me.lineBottom = New Microsoft.VisualBasic.Compatibility.VB6.LabelArray(Me.components)
        Me.lineLeft = New Microsoft.VisualBasic.Compatibility.VB6.LabelArray(Me.components)
        Me.lineRight = New Microsoft.VisualBasic.Compatibility.VB6.LabelArray(Me.components)
        Me.lineUp = New Microsoft.VisualBasic.Compatibility.VB6.LabelArray(Me.components)
        CType(Me.lineBottom, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lineLeft, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lineRight, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lineUp, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'IButton
        '
        Me.ClientSize = New System.Drawing.Size(222, 157)
        Me.Location = New System.Drawing.Point(0, 0)
        Me.Name = "IButton"
        '
        'lblCaptionA
        '
        Me.lblCaptionA.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.75!, System.Drawing.FontStyle.Regular, CType(3, System.Drawing.GraphicsUnit), CType(128, Byte))
        Me.lblCaptionA.Size = New System.Drawing.Size(4, 13)
        Me.lblCaptionA.Location = New System.Drawing.Point(24, 132)
        Me.lblCaptionA.TabIndex = 1
        Me.lblCaptionA.Visible = False
        Me.lblCaptionA.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.lblCaptionA.BackColor = System.Drawing.SystemColors.Control
        Me.lblCaptionA.Enabled = True
        Me.lblCaptionA.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblCaptionA.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblCaptionA.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblCaptionA.UseMnemonic = True
        Me.lblCaptionA.AutoSize = True
        Me.lblCaptionA.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lblCaptionA.Name = "lblCaptionA"
        '
        'lblCaption
        '
        Me.lblCaption.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.75!, System.Drawing.FontStyle.Regular, CType(3, System.Drawing.GraphicsUnit), CType(128, Byte))
        Me.lblCaption.Size = New System.Drawing.Size(4, 12)
        Me.lblCaption.Location = New System.Drawing.Point(48, 4)
        Me.lblCaption.TabIndex = 0
        Me.lblCaption.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.lblCaption.BackColor = System.Drawing.SystemColors.Control
        Me.lblCaption.Enabled = True
        Me.lblCaption.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblCaption.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblCaption.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblCaption.UseMnemonic = True
        Me.lblCaption.Visible = True
        Me.lblCaption.AutoSize = False
        Me.lblCaption.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lblCaption.Name = "lblCaption"
        '
        'imgPicture
        '
        Me.imgPicture.Size = New System.Drawing.Size(16, 16)
        Me.imgPicture.Location = New System.Drawing.Point(12, 8)
        Me.imgPicture.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.imgPicture.Enabled = True
        Me.imgPicture.Cursor = System.Windows.Forms.Cursors.Default
        Me.imgPicture.Visible = True
        Me.imgPicture.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.imgPicture.Name = "imgPicture"
        '
        '_lineRight_1
        '
        Me._lineRight_1.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer))
        Me._lineRight_1.Visible = False
        Me._lineRight_1.Location = New System.Drawing.Point(196, 48)
        Me._lineRight_1.Width = CType(1, Short)
        Me._lineRight_1.Height = CType(64, Short)
        Me._lineRight_1.Name = "_lineRight_1"
        '
        '_lineRight_0
        '
        Me._lineRight_0.BackColor = System.Drawing.Color.Black
        Me._lineRight_0.Visible = False
        Me._lineRight_0.Location = New System.Drawing.Point(204, 48)
        Me._lineRight_0.Width = CType(1, Short)
        Me._lineRight_0.Height = CType(64, Short)
        Me._lineRight_0.Name = "_lineRight_0"
        '
        '_lineBottom_1
        '
        Me._lineBottom_1.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer))
        Me._lineBottom_1.Visible = False
        Me._lineBottom_1.Location = New System.Drawing.Point(84, 124)
        Me._lineBottom_1.Width = CType(96, Short)
        Me._lineBottom_1.Height = CType(1, Short)
        Me._lineBottom_1.Name = "_lineBottom_1"
        '
        '_lineBottom_0
        '
        Me._lineBottom_0.BackColor = System.Drawing.Color.Black
        Me._lineBottom_0.Visible = False
        Me._lineBottom_0.Location = New System.Drawing.Point(76, 132)
        Me._lineBottom_0.Width = CType(96, Short)
        Me._lineBottom_0.Height = CType(1, Short)
        Me._lineBottom_0.Name = "_lineBottom_0"
        '
        '_lineLeft_1
        '
        Me._lineLeft_1.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me._lineLeft_1.Visible = False
        Me._lineLeft_1.Location = New System.Drawing.Point(52, 72)
        Me._lineLeft_1.Width = CType(1, Short)
        Me._lineLeft_1.Height = CType(48, Short)
        Me._lineLeft_1.Name = "_lineLeft_1"
        '
        '_lineLeft_0
        '
        Me._lineLeft_0.BackColor = System.Drawing.Color.White
        Me._lineLeft_0.Visible = False
        Me._lineLeft_0.Location = New System.Drawing.Point(40, 72)
        Me._lineLeft_0.Width = CType(1, Short)
        Me._lineLeft_0.Height = CType(48, Short)
        Me._lineLeft_0.Name = "_lineLeft_0"
        '
        '_lineUp_1
        '
        Me._lineUp_1.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me._lineUp_1.Visible = False
        Me._lineUp_1.Location = New System.Drawing.Point(72, 80)
        Me._lineUp_1.Width = CType(96, Short)
        Me._lineUp_1.Height = CType(1, Short)
        Me._lineUp_1.Name = "_lineUp_1"
        '
        '_lineUp_0
        '
        Me._lineUp_0.BackColor = System.Drawing.Color.White
        Me._lineUp_0.Visible = False
        Me._lineUp_0.Location = New System.Drawing.Point(76, 64)
        Me._lineUp_0.Width = CType(96, Short)
        Me._lineUp_0.Height = CType(1, Short)
        Me._lineUp_0.Name = "_lineUp_0"
        Me.Controls.Add(Me.lblCaptionA)
        Me.Controls.Add(Me.lblCaption)
        Me.Controls.Add(Me.imgPicture)
        Me.Controls.Add(Me._lineRight_1)
        Me.Controls.Add(Me._lineRight_0)
        Me.Controls.Add(Me._lineBottom_1)
        Me.Controls.Add(Me._lineBottom_0)
        Me.Controls.Add(Me._lineLeft_1)
        Me.Controls.Add(Me._lineLeft_0)
        Me.Controls.Add(Me._lineUp_1)
        Me.Controls.Add(Me._lineUp_0)
        Me.lineBottom.SetIndex(Me._lineBottom_1, CType(1, Short))
        Me.lineBottom.SetIndex(Me._lineBottom_0, CType(0, Short))
        Me.lineLeft.SetIndex(Me._lineLeft_1, CType(1, Short))
        Me.lineLeft.SetIndex(Me._lineLeft_0, CType(0, Short))
        Me.lineRight.SetIndex(Me._lineRight_1, CType(1, Short))
        Me.lineRight.SetIndex(Me._lineRight_0, CType(0, Short))
        Me.lineUp.SetIndex(Me._lineUp_1, CType(1, Short))
        Me.lineUp.SetIndex(Me._lineUp_0, CType(0, Short))
        CType(Me.lineUp, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lineRight, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lineLeft, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lineBottom, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
End Class
