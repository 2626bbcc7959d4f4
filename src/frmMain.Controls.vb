' Declares the form's controls as fields so that the form's other partial files can reach them by
' name. WithEvents lets methods with Handles clauses receive the controls' events. Single picture
' boxes, labels and menu items sit beside the VB6 compatibility array types. Those array types
' group several controls under one event source.
Partial Friend Class frmMain
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Because these fields are WithEvents, assigning a new control to one moves any Handles-bound
    ''' handlers to that new control. Setting a field to Nothing stops those handlers from being
    ''' called for the old control.
    ''' </summary>
    Public WithEvents _imgUserIcon_1 As System.Windows.Forms.PictureBox
    Public WithEvents _imgUserIcon_0 As System.Windows.Forms.PictureBox
    Public WithEvents imgBar As System.Windows.Forms.PictureBox
    Public WithEvents imgHomePage As System.Windows.Forms.PictureBox
    Public WithEvents imgAccessDeny As System.Windows.Forms.PictureBox
    Public WithEvents _imgReadingPage_1 As System.Windows.Forms.PictureBox
    Public WithEvents _imgReadingPage_0 As System.Windows.Forms.PictureBox
    Public WithEvents imgStatus As System.Windows.Forms.PictureBox
    Public WithEvents _imgSmiles_2 As System.Windows.Forms.PictureBox
    Public WithEvents _imgSmiles_1 As System.Windows.Forms.PictureBox
    Public WithEvents _imgSmiles_0 As System.Windows.Forms.PictureBox
    ''' <summary>
    ''' Labels raise events like the other controls here, so a handler tied to one of them keeps
    ''' working only while the field still holds that label.
    ''' </summary>
    Public WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents lblTimer As System.Windows.Forms.Label
    Public WithEvents lblHitCnt As System.Windows.Forms.Label
    ''' <summary>
    ''' A compatibility array raises one event for all of its controls and passes the index of the
    ''' control that fired it. A shared handler must therefore branch on that index rather than on
    ''' the sender's field name.
    ''' </summary>
    Public WithEvents cmdUser As Microsoft.VisualBasic.Compatibility.VB6.ButtonArray
    Public WithEvents ibnLinks As melvaTec.IButtonArray
    Public WithEvents ibnUsers As melvaTec.IButtonArray
    Public WithEvents imgReadingPage As Microsoft.VisualBasic.Compatibility.VB6.PictureBoxArray
    Public WithEvents imgSmiles As Microsoft.VisualBasic.Compatibility.VB6.PictureBoxArray
    Public WithEvents imgUserIcon As Microsoft.VisualBasic.Compatibility.VB6.PictureBoxArray
    ''' <summary>
    ''' MenuItem arrays work the same way, so a single Click handler can serve every entry in the
    ''' group.
    ''' </summary>
    Public WithEvents mnuFileMRU As Microsoft.VisualBasic.Compatibility.VB6.MenuItemArray
    Public WithEvents mnuShellWindows As System.Windows.Forms.MenuItem
    Public WithEvents mnuShellUIHelper As System.Windows.Forms.MenuItem
    Public WithEvents mnuKensho As System.Windows.Forms.MenuItem
    Public WithEvents mnuClickTest As System.Windows.Forms.MenuItem
    Public WithEvents mnuNextUser As System.Windows.Forms.MenuItem
    Public WithEvents mnuAddURL As System.Windows.Forms.MenuItem
    Public WithEvents mnuAddFavorites As System.Windows.Forms.MenuItem
    Public WithEvents mnuEditURL As System.Windows.Forms.MenuItem
    ''' <summary>
    ''' Separator entries are declared as ordinary MenuItem fields, so they carry the same
    ''' WithEvents wiring as the clickable entries.
    ''' </summary>
    Public WithEvents mnuRightSep1 As System.Windows.Forms.MenuItem
    Public WithEvents mnuClipboard As System.Windows.Forms.MenuItem
    Public WithEvents mnuHist As System.Windows.Forms.MenuItem
    Public WithEvents mnuRightSep5 As System.Windows.Forms.MenuItem
    Public WithEvents mnuExpertSetup As System.Windows.Forms.MenuItem
    Public WithEvents mnuSystemSetup As System.Windows.Forms.MenuItem
    Public WithEvents mnuUserSetup As System.Windows.Forms.MenuItem
    Public WithEvents mnuControlPanel As System.Windows.Forms.MenuItem
    Public WithEvents mnuRightSep4 As System.Windows.Forms.MenuItem
    Public WithEvents mnuKenshoMode As System.Windows.Forms.MenuItem
    Public WithEvents mnuRightSep2 As System.Windows.Forms.MenuItem
    Public WithEvents mnuNewHelp As System.Windows.Forms.MenuItem
    Public WithEvents mnuVersion As System.Windows.Forms.MenuItem
    Public WithEvents mnuRightSep3 As System.Windows.Forms.MenuItem
    Public WithEvents mnuExit As System.Windows.Forms.MenuItem
    Public WithEvents mnuParameter As System.Windows.Forms.MenuItem
    Public WithEvents mnuRight As System.Windows.Forms.MenuItem
    Public WithEvents mnuFileNew As System.Windows.Forms.MenuItem
    Public WithEvents mnuFileOpen As System.Windows.Forms.MenuItem
    Public WithEvents mnuFileClose As System.Windows.Forms.MenuItem
    Public WithEvents mnuFileBar0 As System.Windows.Forms.MenuItem
    ''' <summary>
    ''' Every field here is Public, so code outside the form can read or replace any control
    ''' directly through a frmMain instance.
    ''' </summary>
    Public WithEvents mnuFileSave As System.Windows.Forms.MenuItem
End Class
