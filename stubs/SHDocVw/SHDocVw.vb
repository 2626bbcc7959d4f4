' The browser part of the Internet Explorer stand-in (namespace SHDocVw): the browser object,
' its window, ShellWindows and ShellUIHelper. Pages are not rendered: each window lists the
' form controls of its page. Documents come from the mshtml part.
Imports System.IO
Imports System.Net
Imports System.Runtime.InteropServices
Imports System.Windows.Forms

Namespace SHDocVw

    Public Enum tagREADYSTATE
        READYSTATE_UNINITIALIZED = 0
        READYSTATE_LOADING = 1
        READYSTATE_LOADED = 2
        READYSTATE_INTERACTIVE = 3
        READYSTATE_COMPLETE = 4
    End Enum

    Public Interface WebBrowser_V1
        Sub Navigate(ByVal URL As String, Optional ByRef Flags As Object = Nothing, Optional ByRef TargetFrameName As Object = Nothing, Optional ByRef PostData As Object = Nothing, Optional ByRef Headers As Object = Nothing)
        Sub GoHome()
        ReadOnly Property Document() As Object
        ReadOnly Property LocationURL() As String
        ReadOnly Property LocationName() As String
        Property Left() As Integer
        Property Top() As Integer
        Property Width() As Integer
        Property Height() As Integer
        Event BeforeNavigate(ByVal URL As String, ByVal Flags As Integer, ByVal TargetFrameName As String, ByRef PostData As Object, ByVal Headers As String, ByRef Cancel As Boolean)
        Event CommandStateChange(ByVal Command As Integer, ByVal Enable As Boolean)
        Event Quit(ByRef Cancel As Boolean)
        Event WindowActivate()
        Event WindowMove()
        Event WindowResize()
    End Interface

    Public Interface IWebBrowser2
        ReadOnly Property Document() As Object
        Property StatusText() As String
        ReadOnly Property HWND() As Integer
    End Interface

    Public Interface WebBrowser
        Inherits IWebBrowser2
        Event BeforeNavigate2(ByVal pDisp As Object, ByRef URL As Object, ByRef Flags As Object, ByRef TargetFrameName As Object, ByRef PostData As Object, ByRef Headers As Object, ByRef Cancel As Boolean)
        Event NavigateComplete2(ByVal pDisp As Object, ByRef URL As Object)
        Event DownloadComplete()
        Event DocumentComplete(ByVal pDisp As Object, ByRef URL As Object)
        Event FileDownload(ByRef Cancel As Boolean)
        Event NewWindow2(ByRef ppDisp As Object, ByRef Cancel As Boolean)
    End Interface

    ''' <summary>
    ''' One Internet Explorer window. It starts hidden and empty, and is listed in ShellWindows
    ''' until it quits. Navigation loads the page and its frames and raises the events in IE's
    ''' order, synchronously.
    ''' </summary>
    <ProgId("InternetExplorer.Application")>
    Public Class InternetExplorer
        Implements WebBrowser_V1, WebBrowser, IWebBrowser2

        Public Event BeforeNavigate(ByVal URL As String, ByVal Flags As Integer, ByVal TargetFrameName As String, ByRef PostData As Object, ByVal Headers As String, ByRef Cancel As Boolean) Implements WebBrowser_V1.BeforeNavigate
        Public Event CommandStateChange(ByVal Command As Integer, ByVal Enable As Boolean) Implements WebBrowser_V1.CommandStateChange
        ' Named apart from the Quit method; a class cannot have both under one name.
        Public Event OnQuit(ByRef Cancel As Boolean) Implements WebBrowser_V1.Quit
        Public Event WindowActivate() Implements WebBrowser_V1.WindowActivate
        Public Event WindowMove() Implements WebBrowser_V1.WindowMove
        Public Event WindowResize() Implements WebBrowser_V1.WindowResize
        Public Event BeforeNavigate2(ByVal pDisp As Object, ByRef URL As Object, ByRef Flags As Object, ByRef TargetFrameName As Object, ByRef PostData As Object, ByRef Headers As Object, ByRef Cancel As Boolean) Implements WebBrowser.BeforeNavigate2
        Public Event NavigateComplete2(ByVal pDisp As Object, ByRef URL As Object) Implements WebBrowser.NavigateComplete2
        Public Event DownloadComplete() Implements WebBrowser.DownloadComplete
        Public Event DocumentComplete(ByVal pDisp As Object, ByRef URL As Object) Implements WebBrowser.DocumentComplete
        ''' <summary>
        ''' This event is never raised here, whereas IE raises FileDownload before a file download
        ''' starts.
        ''' </summary>
        Public Event FileDownload(ByRef Cancel As Boolean) Implements WebBrowser.FileDownload
        Public Event NewWindow2(ByRef ppDisp As Object, ByRef Cancel As Boolean) Implements WebBrowser.NewWindow2

        Private Shared mlngLastHwnd As Integer = &H10000
        Private mlngHwnd As Integer
        Private mDoc As mshtml.HTMLDocumentClass
        Private mstrURL As String = ""
        Private mstrStatus As String = ""
        Private mReadyState As tagREADYSTATE = tagREADYSTATE.READYSTATE_UNINITIALIZED
        Private mForm As New Form
        Private txtAddress As New TextBox
        Private lblStatus As New Label
        Private lstControls As New ListBox

        Public Sub New()
            ' HWND here is an invented number: &H10004 for the first browser, then 4 more for each
            ' one after it. It is not a window handle, not even the Handle of mForm, whereas IE's
            ' HWND is the handle of its top-level window.
            mlngLastHwnd = mlngLastHwnd + 4
            mlngHwnd = mlngLastHwnd
            Dim cmdNew As New Button
            cmdNew.Text = "新しいウィンドウ"
            cmdNew.AutoSize = True
            cmdNew.Dock = DockStyle.Right
            AddHandler cmdNew.Click, Sub() NewWindow()
            txtAddress.Dock = DockStyle.Fill
            AddHandler txtAddress.KeyDown, AddressOf txtAddress_KeyDown
            Dim pnlAddress As New Panel
            pnlAddress.Dock = DockStyle.Top
            pnlAddress.Height = txtAddress.Height + 4
            pnlAddress.Controls.Add(txtAddress)
            pnlAddress.Controls.Add(cmdNew)
            lblStatus.Dock = DockStyle.Bottom
            lstControls.Dock = DockStyle.Fill
            lstControls.SelectionMode = SelectionMode.None
            mForm.Controls.Add(lstControls)
            mForm.Controls.Add(pnlAddress)
            mForm.Controls.Add(lblStatus)
            mForm.Text = "Internet Explorer"
            mForm.Size = New System.Drawing.Size(640, 480)
            AddHandler mForm.FormClosing, AddressOf mForm_FormClosing
            AddHandler mForm.Activated, Sub() RaiseEvent WindowActivate()
            AddHandler mForm.Move, Sub() RaiseEvent WindowMove()
            AddHandler mForm.Resize, Sub() RaiseEvent WindowResize()
            ShellWindows.Register(Me)
        End Sub

        ''' <summary>
        ''' Flags, target and headers are passed on in the events; the page is always loaded into
        ''' the top document. A mailto: URL only raises the before-navigate events.
        ''' </summary>
        Public Sub Navigate(ByVal URL As String, Optional ByRef Flags As Object = Nothing, Optional ByRef TargetFrameName As Object = Nothing, Optional ByRef PostData As Object = Nothing, Optional ByRef Headers As Object = Nothing) Implements WebBrowser_V1.Navigate
            If URL = "" Then Exit Sub
            Dim Cancel As Boolean
            Dim blnMailto As Boolean = URL.StartsWith("mailto:", StringComparison.OrdinalIgnoreCase)
            If Not blnMailto Then URL = CanonicalURL(URL)
            Dim strTarget As String = CStr(TargetFrameName) & ""
            Dim strHeaders As String = CStr(Headers) & ""
            Dim objURL As Object = URL, objFlags As Object = CInt(Flags), objTarget As Object = strTarget, objHeaders As Object = strHeaders
            RaiseEvent BeforeNavigate2(Me, objURL, objFlags, objTarget, PostData, objHeaders, Cancel)
            If Cancel Then Exit Sub
            RaiseEvent BeforeNavigate(URL, CInt(Flags), strTarget, PostData, strHeaders, Cancel)
            If Cancel Then Exit Sub
            If blnMailto Then
                txtAddress.Text = URL
                Exit Sub
            End If

            mReadyState = tagREADYSTATE.READYSTATE_LOADING
            If mDoc IsNot Nothing Then mDoc.Unload()
            mDoc = Load(URL)
            mstrURL = URL
            ' Pre-order for NavigateComplete2 (top first), post-order for DocumentComplete (top last).
            Dim pre As New List(Of Object()), post As New List(Of Object())
            pre.Add(New Object() {Me, URL})
            LoadFrames(mDoc, URL, pre, post)
            post.Add(New Object() {Me, URL})
            For Each p As Object() In pre
                RaiseEvent NavigateComplete2(p(0), p(1))
            Next
            mReadyState = tagREADYSTATE.READYSTATE_COMPLETE
            RaiseEvent DownloadComplete()
            For Each p As Object() In post
                RaiseEvent DocumentComplete(p(0), p(1))
            Next
            ' Only command -1 (update commands) is reported, and it is always enabled. IE also
            ' raises CommandStateChange for the Forward (1) and Back (2) buttons.
            RaiseEvent CommandStateChange(-1, True)
            txtAddress.Text = mstrURL
            mForm.Text = LocationName & " - Internet Explorer"
            ShowControls()
        End Sub

        ''' <summary>
        ''' Loads the frames of doc depth first into doc.frames, each after its own BeforeNavigate2;
        ''' a cancelled frame stays Nothing.
        ''' </summary>
        Private Sub LoadFrames(ByVal doc As mshtml.HTMLDocumentClass, ByVal strBaseURL As String, ByVal pre As List(Of Object()), ByVal post As List(Of Object()))
            For Each src As String In doc.FrameSources()
                Dim f As New FrameBrowser
                Dim Cancel As Boolean = False
                f.URL = If(src = "", "about:blank", New Uri(New Uri(strBaseURL), src).AbsoluteUri)
                RaiseEvent BeforeNavigate2(f, CObj(f.URL), CObj(0), CObj(""), Nothing, CObj(""), Cancel)
                If Cancel Then
                    doc.frames.Add(Nothing)
                Else
                    f.Doc = Load(f.URL)
                    doc.frames.Add(f.Doc)
                    pre.Add(New Object() {f, f.URL})
                    LoadFrames(f.Doc, f.URL, pre, post)
                    post.Add(New Object() {f, f.URL})
                End If
            Next
        End Sub

        ''' <summary>
        ''' A page that cannot be read becomes an empty document with the requested URL.
        ''' </summary>
        Private Function Load(ByVal URL As String) As mshtml.HTMLDocumentClass
            Dim html As String = ""
            Try
                Dim u As New Uri(URL)
                If u.IsFile Then
                    html = Decode(File.ReadAllBytes(u.LocalPath), "")
                ElseIf u.Scheme = "http" Then
                    Using wc As New WebClient
                        Dim b() As Byte = wc.DownloadData(u)
                        html = Decode(b, wc.ResponseHeaders("Content-Type"))
                    End Using
                End If
            Catch
            End Try
            Dim doc As mshtml.HTMLDocumentClass = mshtml.HTMLDocumentClass.Load(html, URL)
            AddHandler doc.Changed, AddressOf ShowControls
            Return doc
        End Function

        ''' <summary>
        ''' The charset comes from the Content-Type header or a meta tag near the top; a byte order
        ''' mark wins; UTF-8 otherwise.
        ''' </summary>
        Private Shared Function Decode(ByVal b() As Byte, ByVal strContentType As String) As String
            Dim strHead As String = strContentType & System.Text.Encoding.ASCII.GetString(b, 0, Math.Min(b.Length, 2048))
            Dim m As System.Text.RegularExpressions.Match = System.Text.RegularExpressions.Regex.Match(strHead, "charset=[""']?([-\w]+)", System.Text.RegularExpressions.RegexOptions.IgnoreCase)
            Dim enc As System.Text.Encoding = System.Text.Encoding.UTF8
            If m.Success Then enc = System.Text.Encoding.GetEncoding(m.Groups(1).Value)
            Using r As New StreamReader(New MemoryStream(b), enc, True)
                Return r.ReadToEnd()
            End Using
        End Function

        ''' <summary>
        ''' One string for the events, LocationURL and the document's URL: file paths become
        ''' file:///... URLs.
        ''' </summary>
        Private Shared Function CanonicalURL(ByVal URL As String) As String
            Dim u As Uri = Nothing
            If Not Uri.TryCreate(URL, UriKind.Absolute, u) Then u = New Uri(Path.GetFullPath(URL))
            Return u.AbsoluteUri
        End Function

        Friend Shared Function TitleOrURL(ByVal doc As mshtml.HTMLDocumentClass, ByVal URL As String) As String
            If doc IsNot Nothing AndAlso doc.Title <> "" Then Return doc.Title
            Return URL
        End Function

        ''' <summary>
        ''' The form controls of the page and of its frames, one line each.
        ''' </summary>
        Private Sub ShowControls()
            lstControls.BeginUpdate()
            lstControls.Items.Clear()
            If mDoc IsNot Nothing Then AddControlLines(mDoc)
            lstControls.EndUpdate()
        End Sub

        Private Sub AddControlLines(ByVal doc As mshtml.HTMLDocumentClass)
            For Each s As String In doc.ControlLines()
                lstControls.Items.Add(s)
            Next
            For Each f As mshtml.HTMLDocumentClass In doc.frames
                If f IsNot Nothing Then
                    lstControls.Items.Add("[frame " & f.URL & "]")
                    AddControlLines(f)
                End If
            Next
        End Sub

        Private Sub txtAddress_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs)
            If e.KeyCode = Keys.Enter Then
                e.SuppressKeyPress = True
                Navigate(txtAddress.Text)
            End If
        End Sub

        ''' <summary>
        ''' Opens another visible window at the home page; ShellWindows reports it.
        ''' </summary>
        Private Sub NewWindow()
            ' NewWindow2 is not raised before this window opens. IE raises it on the old window
            ' and lets a handler cancel the new window or supply the browser for it.
            Dim b As New InternetExplorer
            b.Visible = True
            b.GoHome()
        End Sub

        ''' <summary>
        ''' Closing the window quits the browser. The form is only hidden, so the object stays
        ''' usable for whoever still holds it.
        ''' </summary>
        Private Sub mForm_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs)
            If e.CloseReason = CloseReason.UserClosing Then
                e.Cancel = True
                Quit()
            End If
        End Sub

        Public Sub Quit()
            mForm.Hide()
            RaiseEvent OnQuit(False)
            ShellWindows.Revoke(Me)
        End Sub

        Public Sub GoHome() Implements WebBrowser_V1.GoHome
            Navigate("about:blank")
        End Sub

        Public ReadOnly Property Document() As Object Implements WebBrowser_V1.Document, IWebBrowser2.Document
            Get
                Return mDoc
            End Get
        End Property

        Public ReadOnly Property LocationURL() As String Implements WebBrowser_V1.LocationURL
            Get
                Return mstrURL
            End Get
        End Property

        Public ReadOnly Property LocationName() As String Implements WebBrowser_V1.LocationName
            Get
                Return TitleOrURL(mDoc, mstrURL)
            End Get
        End Property

        Public ReadOnly Property HWND() As Integer Implements IWebBrowser2.HWND
            Get
                Return mlngHwnd
            End Get
        End Property

        Public Property Visible() As Boolean
            Get
                Return mForm.Visible
            End Get
            Set(ByVal value As Boolean)
                mForm.Visible = value
            End Set
        End Property

        Public ReadOnly Property ReadyState() As tagREADYSTATE
            Get
                Return mReadyState
            End Get
        End Property

        Public Property StatusText() As String Implements IWebBrowser2.StatusText
            Get
                Return mstrStatus
            End Get
            Set(ByVal value As String)
                mstrStatus = value
                lblStatus.Text = value
            End Set
        End Property

        Public Property Left() As Integer Implements WebBrowser_V1.Left
            Get
                Return mForm.Left
            End Get
            Set(ByVal value As Integer)
                mForm.Left = value
            End Set
        End Property

        Public Property Top() As Integer Implements WebBrowser_V1.Top
            Get
                Return mForm.Top
            End Get
            Set(ByVal value As Integer)
                mForm.Top = value
            End Set
        End Property

        Public Property Width() As Integer Implements WebBrowser_V1.Width
            Get
                Return mForm.Width
            End Get
            Set(ByVal value As Integer)
                mForm.Width = value
            End Set
        End Property

        Public Property Height() As Integer Implements WebBrowser_V1.Height
            Get
                Return mForm.Height
            End Get
            Set(ByVal value As Integer)
                mForm.Height = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' The pDisp of a frame's navigation events, as IE hands over the frame's own browser.
    ''' </summary>
    Public Class FrameBrowser
        Friend URL As String
        Friend Doc As mshtml.HTMLDocumentClass

        Public ReadOnly Property LocationName() As String
            Get
                Return InternetExplorer.TitleOrURL(Doc, URL)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' A view over the one list of open browser windows. The first view opens a window for each
    ''' page listed in IE_STANDIN_PAGES (separated by ";"): the windows the user already had.
    ''' </summary>
    Public Class ShellWindows
        ''' <summary>
        ''' Only InternetExplorer objects are listed here, while the shell's ShellWindows also lists
        ''' File Explorer windows.
        ''' </summary>
        Private Shared ReadOnly mBrowsers As New List(Of InternetExplorer)
        Private Shared ReadOnly mViews As New List(Of ShellWindows)

        Public Event WindowRegistered(ByVal lCookie As Integer)
        Public Event WindowRevoked(ByVal lCookie As Integer)

        Public Sub New()
            mViews.Add(Me)
            If mViews.Count > 1 Then Exit Sub
            For Each strPage As String In Split(Environment.GetEnvironmentVariable("IE_STANDIN_PAGES"), ";")
                If strPage <> "" Then
                    Dim b As New InternetExplorer
                    b.Visible = True
                    b.Navigate(strPage)
                End If
            Next
        End Sub

        Public ReadOnly Property Count() As Integer
            Get
                Return mBrowsers.Count
            End Get
        End Property

        ''' <summary>
        ''' 0-based, in order of creation; Nothing out of range.
        ''' </summary>
        Public Function Item(ByVal index As Integer) As Object
            If index < 0 Or index >= mBrowsers.Count Then Return Nothing
            Return mBrowsers(index)
        End Function

        Friend Shared Sub Register(ByVal b As InternetExplorer)
            mBrowsers.Add(b)
            For i As Integer = 0 To mViews.Count - 1
                mViews(i).RaiseChange(True, b.HWND)
            Next
        End Sub

        Friend Shared Sub Revoke(ByVal b As InternetExplorer)
            If Not mBrowsers.Remove(b) Then Exit Sub
            For i As Integer = 0 To mViews.Count - 1
                mViews(i).RaiseChange(False, b.HWND)
            Next
        End Sub

        Private Sub RaiseChange(ByVal blnRegistered As Boolean, ByVal lCookie As Integer)
            If blnRegistered Then
                RaiseEvent WindowRegistered(lCookie)
            Else
                RaiseEvent WindowRevoked(lCookie)
            End If
        End Sub
    End Class

    Public Class ShellUIHelper
        Friend Shared ReadOnly Favorites As New List(Of String)

        ''' <summary>
        ''' Records the favourite as URL, tab, title.
        ''' </summary>
        Public Sub AddFavorite(ByVal URL As String, Optional ByRef Title As Object = Nothing)
            ' This only appends to an in-memory list shared by every helper. The shell's
            ' AddFavorite shows the Add Favorite dialog and stores the favourite in the user's
            ' Favorites folder.
            Favorites.Add(URL & vbTab & Convert.ToString(Title))
        End Sub
    End Class

End Namespace
