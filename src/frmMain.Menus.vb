' Declares the main form's menu items as public fields, each marked WithEvents so that methods of
' frmMain can receive their Click and other events through Handles clauses. Option Strict Off
' permits late binding and implicit narrowing conversions in this file, and the VB alias gives
' short access to Microsoft.VisualBasic functions.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Partial Friend Class frmMain
    Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
    ''' <summary>
    ''' Assigning a different MenuItem to any WithEvents field detaches Handles-declared handlers
    ''' from the old item and attaches them to the new one, so an item can be replaced at run time
    ''' without rewiring its events.
    ''' </summary>
    Public WithEvents mnuToolsOptions As System.Windows.Forms.MenuItem
    Public WithEvents mnuFileSaveAs As System.Windows.Forms.MenuItem
    Public WithEvents mnuFileSaveAll As System.Windows.Forms.MenuItem
    Public WithEvents mnuFileBar1 As System.Windows.Forms.MenuItem
    Public WithEvents mnuFileProperties As System.Windows.Forms.MenuItem
    Public WithEvents mnuFileBar2 As System.Windows.Forms.MenuItem
    Public WithEvents mnuFilePageSetup As System.Windows.Forms.MenuItem
    Public WithEvents mnuFilePrintPreview As System.Windows.Forms.MenuItem
    Public WithEvents mnuFilePrint As System.Windows.Forms.MenuItem
    Public WithEvents mnuFileBar3 As System.Windows.Forms.MenuItem
    Public WithEvents mnuFileSend As System.Windows.Forms.MenuItem
    Public WithEvents mnuFileBar4 As System.Windows.Forms.MenuItem
    ''' <summary>
    ''' The numbered _mnuFileMRU_ fields are three separate variables, not an array, so any loop
    ''' over them has to name each one.
    ''' </summary>
    Public WithEvents _mnuFileMRU_1 As System.Windows.Forms.MenuItem
    ''' <summary>
    ''' The order of these declarations has no effect on where items appear; placement comes from
    ''' the MenuItems collections the items are added to.
    ''' </summary>
    Public WithEvents mnuTools As System.Windows.Forms.MenuItem
    Public WithEvents _mnuFileMRU_2 As System.Windows.Forms.MenuItem
    Public WithEvents _mnuFileMRU_3 As System.Windows.Forms.MenuItem
    Public WithEvents mnuFileBar5 As System.Windows.Forms.MenuItem
    Public WithEvents mnuFileExit As System.Windows.Forms.MenuItem
    Public WithEvents mnuFile As System.Windows.Forms.MenuItem
    Public WithEvents mnuEditUndo As System.Windows.Forms.MenuItem
    Public WithEvents mnuEditBar0 As System.Windows.Forms.MenuItem
    Public WithEvents mnuEditCut As System.Windows.Forms.MenuItem
    Public WithEvents mnuHelpContents As System.Windows.Forms.MenuItem
    Public WithEvents mnuHelpSearchForHelpOn As System.Windows.Forms.MenuItem
    Public WithEvents mnuHelpBar0 As System.Windows.Forms.MenuItem
    Public WithEvents mnuHelpAbout As System.Windows.Forms.MenuItem
    Public WithEvents mnuViewBar0 As System.Windows.Forms.MenuItem
    Public WithEvents mnuEditCopy As System.Windows.Forms.MenuItem
    Public WithEvents mnuViewStatusBar As System.Windows.Forms.MenuItem
    Public WithEvents mnuViewWebBrowser As System.Windows.Forms.MenuItem
    Public WithEvents mnuViewToolbar As System.Windows.Forms.MenuItem
    Public WithEvents mnuHelp As System.Windows.Forms.MenuItem
    Public WithEvents mnuViewOptions As System.Windows.Forms.MenuItem
    Public WithEvents mnuEdit As System.Windows.Forms.MenuItem
    Public WithEvents mnuEditPasteSpecial As System.Windows.Forms.MenuItem
    Public WithEvents mnuViewRefresh As System.Windows.Forms.MenuItem
    Public WithEvents mnuEditPaste As System.Windows.Forms.MenuItem
    Public WithEvents mnuView As System.Windows.Forms.MenuItem
#End Region 

    
End Class
