' Keeps the documents shown in the input form's browser, one clsFrameInfo per URL, and drives
' filling them with user data. msubSearchFrames walks the top document and its nested frames
' recursively and registers each one through AddFrame, where assigning the document lets the frame
' scan itself and, in auto-input mode, fill itself. Fill picks frames by InputMode, then falls
' back to retrying an earlier filled frame and finally to a forced fill. Mailto form actions found
' during scans are collected so later actions can be matched against them.
Option Strict Off
Option Explicit On
Imports SHDocVw
Friend Class clsFrameManager
	Public InputMode As clsLink.InputModes
	Public InputFormName As String = ""
	Public ParentForm As clsInputForm
	Public Link As clsLink 'link.manual.url だ。
	Public InAutoInputing As Boolean
	Private prvUserInfo As clsUserInfo

    Private mActionMailtoCollection As Collection
    Private frames As Collection


	'フレームを追加する
    Public Function AddFrame(ByRef doc As Object) As Boolean
        Dim frame As clsFrameInfo
        Dim str As String
        str = ""
        On Error GoTo ErrorHandler

        If IsNothing(doc) Then Exit Function

        If TypeName(doc) = "IShellFolderViewDual2" Then
            Exit Function
        End If
        str = doc.URL

        For Each frame In frames
            If frame.URL = str Then
                frame.document = doc
                Exit Function
            End If
        Next

        frame = New clsFrameInfo

        ' The manager and the modes must be set before document, because the document setter calls
        ' back into this manager for status text and fill results.
        frame.ParentManager = Me

        frame.InputMode = Me.InputMode
        frame.InputFormName = Me.InputFormName

        frame.document = doc

        frames.Add(frame)

ErrorHandler:
    End Function

    Public ReadOnly Property ActiveCount() As Integer
        Get
            Dim res As clsFrameInfo
            Dim cnt As Integer = 0
            For Each res In frames
                If res.Active = True Then
                    cnt = cnt + 1
                End If
            Next
            ActiveCount = cnt
        End Get
    End Property

    Default Public ReadOnly Property ActiveItem(ByVal Index As Integer) As Integer
        Get
        End Get
    End Property

    Public ReadOnly Property UserInfo() As clsUserInfo
        Get
            ' The user passed to Fill, while that fill runs; otherwise the current user.
            If prvUserInfo Is Nothing Then
                UserInfo = gobjCurrentUserInfo
            Else
                UserInfo = prvUserInfo
            End If
        End Get
    End Property
	'Framesに@をつけておくと、VBではデフォルトプロパティになります。
	'手作りコレクションの場合は、変にいじらない方がいいでしょう。
	Public Sub ActiveClear()
		Dim res As clsFrameInfo
        On Error Resume Next
        If frames Is Nothing Then Exit Sub
        For Each res In frames
            res.Active = False
        Next

	End Sub
    Public Sub DebugPrint()
    End Sub

    ''' <summary>
    ''' An optional clsUserInfo replaces the current user for this call only, and it is cleared at
    ''' the end.
    ''' </summary>
    Public Function Fill(Optional ByRef newUserInfo As Object = Nothing) As Boolean
        Dim res As clsFrameInfo
        Dim FillResult As Boolean = False
        Dim cnt As Integer

        On Error Resume Next

        If TypeOf newUserInfo Is clsUserInfo Then
            prvUserInfo = newUserInfo
        End If

        If InputMode = clsLink.InputModes.manualinput Then
            msubSearchFrames()
        End If

        ' In auto mode with no frames yet, searching registers the frames, and they fill
        ' themselves during registration, so nothing is filled directly here.
        If InputMode = clsLink.InputModes.autoinput And frames.Count = 0 Then
            msubSearchFrames()
        Else
            For Each res In frames
                ' And binds tighter than Or, so this picks frames that have forms in auto mode, or
                ' every frame in manual or noinput mode.
                If res.HasForm = True And InputMode = clsLink.InputModes.autoinput Or InputMode = clsLink.InputModes.manualinput Or InputMode = clsLink.InputModes.noinput Then
                    FillResult = FillResult Or res.Fill
                End If
            Next
        End If

        If FillResult = False Then
            ' If nothing was filled, the last-added frame that is still open and was filled
            ' earlier is retried with SecondTrial, so an inactive frame can qualify.
            For cnt = frames.Count To 1 Step -1
                If (frames(cnt).IsOpened And frames(cnt).Filled) Then
                    FillResult = frames(cnt).Fill(True)
                    Exit For
                End If
            Next
        End If

        'ここで、Primaryが見つからないとき、

        If FillResult = False And InputMode = clsLink.InputModes.autoinput Then
            'Cannot Find...
            Dim changeGblnAuto As Boolean
            ' gblnAuto is forced on so InterpretHTML inside FillForce does not stop early, and it
            ' is switched back off afterward only if this call turned it on.
            If gblnAuto = False Then
                changeGblnAuto = True
                gblnAuto = True
            End If

            For Each res In frames
                FillResult = FillResult Or res.FillForce
            Next
            If changeGblnAuto Then
                gblnAuto = False
            End If
        End If

        Fill = FillResult
        prvUserInfo = Nothing
    End Function

    Public Sub Clear()
        frames = New Collection
        mActionMailtoCollection = New Collection
    End Sub

	Private Sub Class_Initialize_Renamed()
		Me.Clear()
        mActionMailtoCollection = New Collection

	End Sub
	Public Sub New()
		MyBase.New()
		Class_Initialize_Renamed()
	End Sub
	
	Public Function HasFilledActiveForm() As Boolean
		Dim f As clsFrameInfo
        For Each f In frames
			If f.Filled And f.Active Then
				HasFilledActiveForm = True
				Exit Function
			End If
		Next 
	End Function
	
	Public Sub Terminate()
		
		Dim o As clsFrameInfo
		ParentForm = Nothing
        For Each o In frames
            o.Terminate()
        Next
		frames = Nothing
		
	End Sub
	
	Public Sub SetStatusText(ByRef txt As String)
		On Error Resume Next
		CType(ParentForm.Browser0, IWebBrowser2).StatusText = txt
	End Sub
	
	Public Sub PassFillResult(ByVal res As Boolean)
		ParentForm.PassFillResult(res)
	End Sub

	Public Sub AddActionMailto(ByVal strMailto As String)
        Dim i As Integer
        Dim newmailto As String = ""
        ' Lowercases the action and drops any query part, so "mailto:X?subject=Y" is stored as
        ' "mailto:x"; CheckActionMailto normalizes the same way before comparing.
        strMailto = StrConv(strMailto, VbStrConv.Lowercase) '全小文字化
        i = InStr(strMailto, "?")
        If i > 0 Then
            strMailto = Left(strMailto, i - 1)
        End If
        mActionMailtoCollection.Add(strMailto)
    End Sub

    Public Function CheckActionMailto(ByVal strMailto As String) As Boolean
        Dim i As Integer
        strMailto = StrConv(strMailto, VbStrConv.Lowercase) '全小文字化
        i = InStr(strMailto, "?")
        If i > 0 Then
            strMailto = Left(strMailto, i - 1)
        End If
        For i = 1 To mActionMailtoCollection.Count
            If mActionMailtoCollection.Item(i) = strMailto Then
                CheckActionMailto = True
                Exit For
            End If
        Next
    End Function
	
	
	Private Sub msubSearchFramesSub(ByRef doc As Object)
        ' The loop treats GetDoc's return value as the number of documents it placed in this
        ' array, starting at index 0, and it clears each slot after recursing into it.
        Dim frDocs(100) As Object
        Dim c As Integer
        Dim frLen As Integer
        Dim d As Object

        On Error Resume Next
        If IsNothing(doc) Then Exit Sub
        Me.AddFrame(doc)

        frLen = GetFramesLength(doc)

        If frLen > 0 Then
            c = GetDoc(doc, frDocs, 100)
            For i As Integer = 1 To c
                d = frDocs(i - 1)
                If Not IsNothing(d) Then
                    ' Recursing here registers nested frames depth first.
                    msubSearchFramesSub(d)
                End If
                frDocs(i - 1) = Nothing 'forget it.
            Next i
        End If

    End Sub

    Private Sub msubSearchFrames()
        Dim ex As Exception
        Try
            msubSearchFramesSub(CType(ParentForm.Browser0, IWebBrowser2).Document)
        Catch ex
        End Try
    End Sub

End Class
