' Implements a Windows Forms form that keeps the Visual Basic 6 default-instance pattern: its
' constructor can record the new object as the form's default instance before building its
' controls. The first instance registers itself when the default-instance initialising flag is
' set, or when this form's type declares the assembly's entry point. Dispose releases the designer
' component container before the base form. The form holds a tooltip, help, input and record
' buttons, a numbered set of text buttons, two height constants and a clipboard-display flag.
Partial Friend Class frmFloatMain
    Inherits System.Windows.Forms.Form

#Region "Windows Form Designer generated code "
    Public Sub New()
        MyBase.New()
        ' Only the first instance can become the default; once the field is set, later instances
        ' leave it unchanged.
        If m_vb6FormDefInstance Is Nothing Then
            If m_InitializingDefInstance Then
                m_vb6FormDefInstance = Me
            Else
                ' If the reflection chain throws, for example when the assembly has no entry
                ' point, the empty Catch swallows it, so the form is not registered and
                ' construction still continues.
                Try
                    'For the start-up form, the first instance created is the default instance.
                    If System.Reflection.Assembly.GetExecutingAssembly.EntryPoint.DeclaringType Is Me.GetType Then
                        m_vb6FormDefInstance = Me
                    End If
                Catch
                End Try
            End If
        End If

        'This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub
    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
        ' The components container is disposed only on an explicit Dispose, but the base Dispose
        ' runs in every case.
        If Disposing Then
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(Disposing)
    End Sub
    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer
    Public ToolTip1 As System.Windows.Forms.ToolTip
    ''' <summary>
    ''' The _cmdText_ buttons run from 6 to 34 with no gaps, though they are declared out of order;
    ''' WithEvents lets Handles clauses bind their events.
    ''' </summary>
    Public WithEvents _cmdText_20 As System.Windows.Forms.Button
    Public WithEvents _cmdText_21 As System.Windows.Forms.Button
    Public WithEvents _cmdText_15 As System.Windows.Forms.Button
    Public WithEvents _cmdText_22 As System.Windows.Forms.Button
    Public WithEvents _cmdText_17 As System.Windows.Forms.Button
    Public WithEvents _cmdText_16 As System.Windows.Forms.Button
    Public WithEvents _cmdText_13 As System.Windows.Forms.Button
    Public WithEvents _cmdText_12 As System.Windows.Forms.Button
    Public WithEvents _cmdText_23 As System.Windows.Forms.Button
    Public WithEvents _cmdText_14 As System.Windows.Forms.Button
    Public WithEvents _cmdText_11 As System.Windows.Forms.Button
    Public WithEvents _cmdText_10 As System.Windows.Forms.Button
    Public WithEvents _cmdText_24 As System.Windows.Forms.Button
    Public WithEvents _cmdText_25 As System.Windows.Forms.Button
    Public WithEvents _cmdText_9 As System.Windows.Forms.Button
    Public WithEvents _cmdText_26 As System.Windows.Forms.Button
    Public WithEvents _cmdText_27 As System.Windows.Forms.Button
    Public WithEvents _cmdText_28 As System.Windows.Forms.Button
    Public WithEvents _cmdText_18 As System.Windows.Forms.Button
    Public WithEvents cmdHelp As System.Windows.Forms.Button
    Public WithEvents _cmdText_29 As System.Windows.Forms.Button
    Public WithEvents _cmdText_30 As System.Windows.Forms.Button
    Public WithEvents _cmdText_31 As System.Windows.Forms.Button
    Public WithEvents _cmdText_32 As System.Windows.Forms.Button
    Public WithEvents _cmdText_33 As System.Windows.Forms.Button
    Public WithEvents _cmdText_34 As System.Windows.Forms.Button
    Public WithEvents _cmdText_8 As System.Windows.Forms.Button
    Public WithEvents cmdInput As System.Windows.Forms.Button
    Public WithEvents cmdRec As System.Windows.Forms.Button
    Public WithEvents _cmdText_6 As System.Windows.Forms.Button
    Public WithEvents _cmdText_7 As System.Windows.Forms.Button
    Public WithEvents _cmdText_19 As System.Windows.Forms.Button
#End Region 
    ''' <summary>
    ''' Both heights must stay within Short's limit of 32767 to compile as Short constants.
    ''' </summary>
    Const cnstHeight As Short = 10630
    Const cnstMiniHeight As Short = 900
    Dim mblnShowClipBoard As Boolean

End Class
