Partial Class frmFloatMain
    Inherits System.Windows.Forms.Form

    Public WithEvents _cmdText_50 As System.Windows.Forms.Button
    Public WithEvents _cmdText_59 As System.Windows.Forms.Button
    Friend WithEvents cmdTextID As System.Windows.Forms.Button
    Friend WithEvents cmdTextPassword As System.Windows.Forms.Button
End Class
