' Tracks one browser document, a page or a frame, for the frame manager; it scans the document's
' FORM tags into clsHTMLItems groups and fills them with user data. Assigning document drives the
' work: on the first assignment, or one whose element count changed, it records the URL and count,
' and in auto-input mode it scans, fills and reports the result at once. Fill and FillForce later
' write into the held document, and rescan first depending on InputMode. Status text, user info
' and mailto actions all go through ParentManager, so set it before document.
Option Strict Off
Option Explicit On
Friend Class clsFrameInfo
	
	''' <summary>
	''' Every document assignment sets this, and ActiveClear on the manager resets it; Fill skips an
	''' inactive frame unless it is a second trial.
	''' </summary>
	Public Active As Boolean 'Input対象としてこのウインドウをマークする。
	
	Public URL As String = ""
	Public HasForm As Boolean 'フォームをもっているかな?
	Public Filled As Boolean
	Public InputMode As clsLink.InputModes
	Public InputFormName As String = ""
	Public ParentManager As clsFrameManager
	
	Public Action As String = "" 'フォームのアクション

    Private mHTMLItemsCollection As New Collection
    Private mDocument As Object
	
	Private mstrParentName As String = "" '登録時の親ウインドウ名。
	
	''' <summary>
	''' A later assignment whose element count differs from this value triggers a rescan.
	''' </summary>
	Private mlngLength As Integer '前の段階での、このドキュメントの要素数。
	Private mTagNames As New Collection
	Private mTagNameTable As New Collection
	
	Public ReadOnly Property UserInfo() As clsUserInfo
		Get
			UserInfo = ParentManager.UserInfo
		End Get
	End Property
	
	Public Sub DebugPrint()
		Dim str As String = ""
	End Sub
	
	''' <summary>
	''' Returns True when at least one nonempty form was parsed. With automatic input off, it only
	''' sets the status text and returns False. A statement that fails is skipped and the loop goes
	''' on.
	''' </summary>
	Public Function InterpretHTML(Optional ByRef boolMessage As Boolean = False) As Boolean
        On Error Resume Next
        Dim frmtag, Items, frms As Object
        Dim frmHTML As String = ""
        Dim i As Integer
        Dim oHTMLItems As clsHTMLItems
        Dim len_Renamed As Integer
        Dim v As Object
        Dim actionHTML As String = ""
        Dim result As Boolean

        If gblnAuto = False Then
            ParentManager.SetStatusText("melvaTec 自動入力停止中")
            Exit Function
        End If

        If (frmtag Is Nothing) Then
            frmtag = mDocument
        End If

        HasForm = False
        Items = frmtag.All
        frms = Items.tags("FORM") 'VB互換のネームスペース&デフォルトプロパティを利用。

        ' Each scan replaces the items and the renamed tag names from the previous one.
        mHTMLItemsCollection = New Collection
        mTagNames = New Collection
        mTagNameTable = New Collection

        len_Renamed = frms.length

        If len_Renamed > 0 Then

            For i = 0 To len_Renamed - 1
                If boolMessage = True Then
                    ParentManager.SetStatusText("melvaTec 自動入力スタート!")
                    ParentManager.InAutoInputing = True
                    Application.DoEvents()
                End If

                v = frms(i)

                frmHTML = v.innerHTML
                If frmHTML = "" Then
                    GoTo NextFormTag
                End If


                actionHTML = v.outerhtml
                ' The form's action is lowercased, and a mailto action is handed to the manager so
                ' CheckActionMailto can match it later.
                Action = StrConv(GetTagValue(actionHTML, "action"), VbStrConv.Lowercase)
                If Action.StartsWith("mailto:") Then
                    ParentManager.AddActionMailto(Action)
                End If


                ' Each form gets its own item group, but every group in one scan receives the same
                ' two tag name collections.
                oHTMLItems = New clsHTMLItems
                oHTMLItems.SetTagNameCollections(mTagNames, mTagNameTable)
                result = oHTMLItems.InterpretHTMLMain(frmHTML, i)

                If result Then

                    mHTMLItemsCollection.Add(oHTMLItems)
                    HasForm = True 'フォームがあれば真になる。
                    InterpretHTML = True 'フォームがある時は"True"を返す。
                End If
NextFormTag:
            Next i
        Else
            InterpretHTML = False
        End If
        If boolMessage = True Then
        End If
	End Function
	
	Public Property document() As Object
        Get
            document = mDocument
        End Get
        Set(ByVal value As Object)


            Dim NeedsAgain As Boolean
            On Error GoTo ErrorHandler
            Me.Active = True

            ' A rescan happens only when there is no previous document or its element count no
            ' longer matches the recorded one; otherwise only the reference is replaced.
            If mDocument Is Nothing Then
                NeedsAgain = True
            ElseIf mDocument.All.length <> mlngLength Then
                NeedsAgain = True
            End If


            If NeedsAgain Then
                Me.URL = value.URL
                mlngLength = value.All.length
                mDocument = value
                mstrParentName = mstrGetParentWindowName()

                ' In auto-input mode the scan shows status messages, then Fill runs and its result
                ' goes through the manager to the input form. InAutoInputing is cleared whether or
                ' not a form was found.
                If Me.InputMode = clsLink.InputModes.autoinput Then

                    If Me.InterpretHTML(True) = True Then
                        Dim fillresult As Boolean = Me.Fill
                        ParentManager.PassFillResult(fillresult)
                    End If

                    ParentManager.InAutoInputing = False

                End If
            Else
                mDocument = value
            End If
            Exit Property

' Any error leaves the setter silently, possibly with only some fields updated.
ErrorHandler:
        End Set
	End Property


	Public ReadOnly Property IsOpened() As Boolean
		Get

            On Error GoTo NotOpened

            ' A frame with no recorded parent name counts as not opened; otherwise it counts as
            ' open while the parent name is unchanged.
            If mstrParentName = "" Then
                GoTo NotOpened
            End If

            If mstrGetParentWindowName() = mstrParentName Then
                IsOpened = True
            Else
                IsOpened = False
            End If
			Exit Property

NotOpened: 
            IsOpened = False
        End Get
	End Property
	
	Public Function Fill(Optional ByVal SecondTrial As Boolean = False) As Boolean
		Select Case mDocument Is Nothing Or InputMode = clsLink.InputModes.noinput
			Case True
				Exit Function
		End Select
		If Active = False And SecondTrial = False Then
			Exit Function
		End If
		Dim HTMLItems As clsHTMLItems
		Dim result As Boolean
		' Manual mode rescans before every fill, while auto mode relies on the scan done when
		' document was assigned.
		If InputMode = clsLink.InputModes.manualinput Then
			InterpretHTML()
		End If
		
        ' Each group gets the user info from the manager, and the result is True if any group
        ' filled; once Filled is True it stays True.
        For Each HTMLItems In mHTMLItemsCollection
            HTMLItems.UserInfo = UserInfo
            result = result Or HTMLItems.Fill(mDocument)
        Next 
		If result = True Then
			Filled = True
		End If
		Fill = result
	End Function
	
	Public Function FillForce(Optional ByVal SecondTrial As Boolean = False) As Boolean
		Select Case mDocument Is Nothing Or InputMode = clsLink.InputModes.noinput
			Case True
				Exit Function
		End Select
		If Active = False And SecondTrial = False Then
			Exit Function
		End If
		Dim HTMLItems As clsHTMLItems
		Dim result As Boolean
		' Unlike Fill, both manual and auto modes rescan here, so the fill matches the page as it
		' is now.
		If (InputMode = clsLink.InputModes.manualinput) Or (InputMode = clsLink.InputModes.autoinput) Then
			InterpretHTML()
		End If
		
		If mHTMLItemsCollection Is Nothing = False Then

            For Each HTMLItems In mHTMLItemsCollection
                HTMLItems.UserInfo = UserInfo
                result = result Or HTMLItems.Fill(mDocument)
            Next 
		End If
		If result = True Then
			Filled = True
		End If
		FillForce = result
	End Function
	
	Private Sub Class_Initialize_Renamed()
        ' Counts live instances in a shared global.
        gCntFrameInfo = gCntFrameInfo + 1
	End Sub
	Public Sub New()
		MyBase.New()
		Class_Initialize_Renamed()
	End Sub
	
	Private Sub Class_Terminate_Renamed()
		gCntFrameInfo = gCntFrameInfo - 1
	End Sub
	Public Sub Terminate()
		ParentManager = Nothing
	End Sub
	
	Public Sub SetHeaderTitleColor(ByRef color As String)
        On Error Resume Next
        Dim oElem As Object
        If mDocument Is Nothing Then Exit Sub
        ' Sets the color of the first FONT element; errors, such as a page with no FONT element,
        ' are ignored.
        oElem = mDocument.All.tags("FONT")
        oElem.Item(0).color = color
	End Sub
	Private Function mstrGetParentWindowName() As String
        On Error Resume Next
        Exit Function


    End Function
End Class
