Partial Class frmSetupMain
    Inherits System.Windows.Forms.Form

    Public WithEvents _Label7_8 As System.Windows.Forms.Label
    Public WithEvents _Label7_7 As System.Windows.Forms.Label
    Public WithEvents _Label7_5 As System.Windows.Forms.Label
    Public WithEvents _Label7_4 As System.Windows.Forms.Label
    Public WithEvents cmbPerson As System.Windows.Forms.ComboBox
    Public WithEvents cmbAddressSel As System.Windows.Forms.ComboBox
    Public WithEvents Label15 As System.Windows.Forms.Label
    Public WithEvents Label20 As System.Windows.Forms.Label
    Public WithEvents Label21 As System.Windows.Forms.Label
    Public WithEvents Label22 As System.Windows.Forms.Label
    Public WithEvents Label23 As System.Windows.Forms.Label
    Public WithEvents Label24 As System.Windows.Forms.Label
    Public WithEvents txtMTel3 As System.Windows.Forms.TextBox
    Public WithEvents txtMTel2 As System.Windows.Forms.TextBox
    Public WithEvents txtMTel1 As System.Windows.Forms.TextBox
    Public WithEvents txtMEmail1 As System.Windows.Forms.TextBox
    Public WithEvents txtAddress4 As System.Windows.Forms.TextBox
    Public WithEvents Label25 As System.Windows.Forms.Label
    Public WithEvents Label26 As System.Windows.Forms.Label
    Public WithEvents Label27 As System.Windows.Forms.Label
    Public WithEvents txtID As System.Windows.Forms.TextBox
    Public WithEvents txtPassword As System.Windows.Forms.TextBox
    Public WithEvents Label28 As System.Windows.Forms.Label
    Public WithEvents Label29 As System.Windows.Forms.Label
End Class
