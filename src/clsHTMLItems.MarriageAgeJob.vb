' Fills the marriage, age, age-bracket and job fields of an HTML form through mshtml element
' objects. SelectMarriage decides whether the first control of a pair stands for "married", using
' its own markup or its ancestors' text. It then marks the first or the last visible control of
' the pair. The age routines fill text fields directly; for selects, checkboxes and element groups
' they call SelectAgeOption, which turns each option label into a min/max range with
' InterpretRange. FillJobObj tries the given job, then UserInfo.Job2, then "その他", and for groups
' with no matching option it falls back to CollectDoubleTag or to filling each member.
Option Strict Off
Option Explicit On
Imports mshtml
Partial Friend Class clsHTMLItems
	
	'************************************************************
	'* 機能概要   既婚未婚セレクト
	'* 戻り値     Boolean : 操作の成否
	'************************************************************
	Private Function SelectMarriage(ByRef objs As Object, ByRef vblnMarriage As Boolean) As Boolean
		
		' Marriage stays False unless the first control or its ancestors show the married wording,
		' so an undecided first control is treated as the unmarried one.
		Dim Marriage As Boolean
		Dim i As Integer
		Dim col As Collection
		
		Dim ss As Integer
        Dim se As Integer
		Dim j As Integer
		
		Dim EL As Object
        Dim msg As String = ""

        On Error GoTo ErrorProc

        ' A VB Collection is 1-based and a DOM element collection is 0-based, so i and se mark the
        ' first and last index: three items give 1..3 or 0..2.
        If TypeName(objs) = "HTMLSelectElementClass" Then
            If vblnMarriage Then
                Return SelectOptionMulti(objs, New String() {Dic.MARRIAGE_TRUE_WORDS_C})
            Else
                Return SelectOptionMulti(objs, New String() {Dic.MARRIAGE_FALSE_WORDS_C})
            End If
        ElseIf TypeName(objs) = "Collection" Then
            ss = CInt(objs.Count)
            i = 1
            j = 2
            se = ss
        Else
            ss = CInt(objs.length)
            i = 0
            j = 1
            se = ss - 1
        End If
		
        ' Fewer than two controls cannot form a married/unmarried pair, so nothing is chosen.
        If ss < 2 Then Return False
		
		Dim postHTMLj As String
        postHTMLj = CStr(objs(i).outerhtml)
        ' 既婚を指している場合
        If InstrMulti(postHTMLj, New String() {Dic.MARRIAGE_TRUE_WORDS_C}) > 0 Then
            Marriage = True
            ' 未婚を指している場合
        ElseIf InstrMulti(postHTMLj, New String() {Dic.MARRIAGE_FALSE_WORDS_C}) > 0 Then
            Marriage = False
            ' どちらでもない場合：親要素の文言で判定する
        Else
            With objs.Item(i)
                EL = .parentElement
                Dim msgm As Integer
                Dim msgu As Integer
                Dim ii As Integer
                ' Walks up at most five ancestors and stops at the first one whose text holds both
                ' wordings.
                For ii = 1 To 5
                    msg = EL.innerHTML
                    msgm = CInt(InstrMulti(msg, New String() {Dic.MARRIAGE_TRUE_WORDS_C}))
                    msgu = CInt(InstrMulti(msg, New String() {Dic.MARRIAGE_FALSE_WORDS_C}))
                    If msgm > 0 And msgu > 0 Then
                        Exit For
                    End If
                    EL = EL.parentElement
                Next ii
                ' The wording that appears earlier is taken to label the first control; married
                ' found at offset 10 and unmarried at 40 gives Marriage True.
                If (msgm < msgu) Then
                    Marriage = True
                End If
            End With
		End If
		
		'コレクション
		col = New Collection
        Dim blnU As Boolean
		
        ' When the wanted answer matches the first control's meaning, the first usable control is
        ' picked; otherwise the last one is.
        If (vblnMarriage = Marriage) Then
            blnU = True
        Else
            blnU = False
        End If
		
        Dim strType As String
		' Tables, anchors and hidden inputs are left out, so the first and last items of col are
		' the visible controls of the pair; j is reused here as the loop variable.
		For j = i To se
			
            EL = objs.item(j)
            strType = EL.GetType().ToString()
            If InStr(strType, "TableClass") <= 0 AndAlso _
                    Not IsNothing(EL) AndAlso _
                    InStr(strType, "Anchor") <= 0 AndAlso _
                    EL.type <> "hidden" Then
                col.Add(EL)
            End If

		Next 
		
		With col
            If blnU Then
                'コレクションの先頭が取得値
                EL = col.Item(1)
            Else
                ' An empty col makes Item raise, which jumps to ErrorProc and returns False.
                EL = col.Item(col.Count)
            End If
			With EL
                ' The chosen control is marked through its status property.
                .status = True
			End With
            Return True
		End With
		
        Exit Function
ErrorProc:
        Return False

    End Function
	
	'************************************************************
	'* 機能概要   年代（10歳単位）を入力・選択する
	'************************************************************
	Private Sub FillAgeNendaiObj(ByRef obj As Object, ByRef rhs As String)
		
		Dim lngYears As Integer
		
        On Error GoTo ErrorProc
		
		Dim tagname As String
		Dim ostr As String
		
		tagname = ""
		ostr = ""
		
		' Rounds down to the decade, so "37" becomes 30; a non-numeric rhs makes CInt raise, and
		' the sub exits without filling anything.
		lngYears = CInt(rhs)
		lngYears = lngYears - lngYears Mod 10
		
		tagname = CStr(obj.tagName)
		If tagname = "INPUT" Or tagname = "TEXTAREA" Then
			ostr = CStr(obj.Type)
			
			' Only text-like inputs get the decade; radio and checkbox inputs leave the Select
			' and, like selects, go to FillAgeObj with the unrounded age, whose range matching
			' picks the bracket.
			Select Case ostr
                Case "radio"
                Case "checkbox"
                Case Else
                    FillTextObj(obj, CStr(lngYears))
                    Exit Sub
            End Select
        End If

        FillAgeObj(obj, rhs)

' Normal flow also runs into this label, which only exits.
ErrorProc:
        Exit Sub

	End Sub
	
	'************************************************************
	'* 機能概要   年齢を入力・選択する
	'************************************************************
	Private Sub FillAgeObj(ByRef obj As Object, ByRef rhs As String)
		
        Dim f As Boolean
		Dim i As Integer
		Dim el As Object
        Dim child As Object
        Dim ostr As String
        Dim tagname As String

        tagname = ""
        ostr = ""

        On Error GoTo ErrorProc
		
		'要素コレクションの場合
		If InStr(TypeName(obj), "ElementCollection") > 0 Then
            ' Option ranges are tried first; CShort raises for a non-numeric age or one above
            ' 32767, which ends the sub through ErrorProc.
            f = SelectAgeOption(obj, CShort(rhs))
            If f Then Exit Sub
			' If no option matched, CollectDoubleTag may give one element to fill; when it gives
			' Nothing, each non-hidden member is filled recursively instead.
			el = CollectDoubleTag(obj)
			
			If el Is Nothing Then
				For i = 0 To CInt(obj.length - 1)
					child = obj(i)
					If child.Type <> "hidden" Then FillAgeObj(child, rhs)
				Next 
				Exit Sub
			Else
				obj = el
			End If
		End If
		
		'要素がなければ終了する。
		If IsNothing(obj) Then Exit Sub
		
		tagname = CStr(obj.tagName)
		
		If tagname = "INPUT" Or tagname = "TEXTAREA" Then
			ostr = CStr(obj.Type)
			
			Select Case ostr
                ' A lone radio input is left unchanged; radios are selected only through the
                ' collection path above.
                Case "radio"

                Case "checkbox"
                    f = SelectAgeOption(obj, CShort(rhs))
                Case Else
                    FillTextObj(obj, rhs)
            End Select
		ElseIf tagname = "SELECT" Then
            f = SelectAgeOption(obj, CShort(rhs))
		End If

ErrorProc:
        Exit Sub

	End Sub
	
	'************************************************************
	'* 機能概要   年齢が範囲内に入る選択肢をセレクト
	'* 戻り値     Boolean : 選択できたか
	'************************************************************
    Private Function SelectAgeOption(ByRef obj As Object, ByRef Age As Short) As Boolean
		
		Dim optionObjColl As Collection
		
		Dim strOption As String
		
		Dim minAge As Integer
		Dim maxAge As Integer
		
		Dim op As Object
		Dim oFirst As Object
        Dim oLast As Object
        Dim r As Object
        Dim optstr As String

        Dim s0 As Integer
        Dim s1 As Integer
		
		Dim j As Integer

        s0 = 0
        strOption = ""
        optstr = ""

        On Error GoTo ErrorProc

        ' This replaces the GoTo handler. A failing statement is skipped and the loop goes on with
        ' the next option. Each option starts with no text and no range, so an option whose label
        ' or range fails is not judged by the previous one's.
        On Error Resume Next
		
		' Handles three shapes: a DOM element group whose labels come from GetAllOptions keyed by
		' value, a VB Collection whose values are parsed, and a select element whose option text
		' is parsed.
		If InStr(TypeName(obj), "ElementCollection") > 0 Then
			s0 = CInt(obj.length)
			
			oFirst = obj.item(0)
			oLast = obj.item(s0 - 1)
			
			optionObjColl = GetAllOptions(oFirst, oLast, False)
			
			For j = 0 To s0 - 1
                op = obj.Item(j)
                strOption = ""
                r = DBNull.Value

                If optionObjColl Is Nothing Then
                    strOption = CStr(op.Value)
                Else
                    If optionObjColl.Count = 0 Then
                        strOption = CStr(op.Value)
                    Else
                        ' Each option's value is the key used to look up its label, and the value
                        ' itself serves when no labels were collected.
                        strOption = CStr(optionObjColl.Item(CStr(op.Value)))
                    End If
                End If

                r = InterpretRange(strOption)
                
                If Not IsDBNull(r) Then
                    ' The first two elements of the array returned by InterpretRange are the
                    ' bounds; a label yielding 30 and 39 matches Age 35 because both comparisons
                    ' are inclusive.
                    minAge = CInt(r(LBound(r)))
                    maxAge = CInt(r(LBound(r) + 1))
                    If (minAge <= Age And Age <= maxAge) Then
                        op.status = True
                        ' Every matching option is marked, not only the first, and the result is
                        ' True if any option matched.
                        SelectAgeOption = True
                    End If
                End If
            Next
        ElseIf TypeName(obj) = "Collection" Then
            s0 = CInt(obj.Count)
            For s1 = 1 To s0
                op = obj.Item(s1)
                r = DBNull.Value
                r = InterpretRange(CStr(op.Value))
                If Not IsDBNull(r) Then
                    minAge = CInt(r(LBound(r)))
                    maxAge = CInt(r(LBound(r) + 1))
                    If minAge <= Age And Age <= maxAge Then
                        op.status = True
                        SelectAgeOption = True
                    End If
                End If
            Next 
        ElseIf (obj.Type = "select-one" Or obj.Type = "select-multiple") Then
            s0 = CInt(obj.length)
            For s1 = 0 To s0 - 1
                op = obj.Item(s1)
                optstr = CStr(op.text)
                ' Text that reads empty is read a second time after a 1 ms pause.
                If optstr = "" Then
                    System.Threading.Thread.Sleep(1)
                    optstr = CStr(op.text)
                End If
                r = DBNull.Value
                r = InterpretRange(optstr)
                If Not IsDBNull(r) Then
                    minAge = CInt(r(LBound(r)))
                    maxAge = CInt(r(LBound(r) + 1))
                    If minAge <= Age And Age <= maxAge Then
                        op.Selected = True
                        SelectAgeOption = True
                    Else
                        ' In a select, options whose range excludes the age are deselected, while
                        ' options with no parsable range keep their current state.
                        op.Selected = False
                    End If
                End If
            Next 
		End If

ErrorProc:
        Exit Function

	End Function
	
	'************************************************************
	'* 機能概要   職業を入力・選択する
	'*            選択肢がなければ第二職業、「その他」の順に試す
	'************************************************************
    Private Sub FillJobObj(ByRef obj As Object, ByRef rhs As String)

        Dim i As Integer
        Dim el As Object
        Dim child As Object
        Dim f As Boolean
        Dim ostr As String = ""
        Dim tagname As String

        tagname = ""

        ' Errors are ignored, so a failing step moves on to the next statement instead of ending
        ' the sub.
        On Error Resume Next

        If obj Is Nothing Then Exit Sub
		
        If InStr(TypeName(obj), "ElementCollection") > 0 Then
            f = SelectJobOption(obj, rhs)
            ' The secondary job and then "その他" are tried only while no option has matched yet.
            If (f = False And UserInfo.Job2 <> "") Then f = SelectJobOption(obj, UserInfo.Job2)
            If f = False Then f = SelectJobOption(obj, "その他")
            If f Then Exit Sub

            ' When no option matched, CollectDoubleTag may give a single element to fill;
            ' otherwise each non-hidden member is filled with the primary job.
            el = CollectDoubleTag(obj)
            If el Is Nothing Then
                For i = 0 To CInt(obj.length - 1)
                    child = obj(i)
                    If child.Type <> "hidden" Then FillJobObj(child, rhs)
                Next
                Exit Sub
            Else
                obj = el
            End If
        End If

        tagname = CStr(obj.tagName)

        If tagname = "INPUT" Or tagname = "TEXTAREA" Then
            ostr = CStr(obj.Type)

            Select Case ostr
                Case "radio"
                Case "checkbox"
                Case Else
                    FillTextObj(obj, rhs)
            End Select
        ElseIf (tagname = "SELECT") Then
            ' A select gets the same three candidates in the same order.
            FillSelectObj(obj, New String() {rhs, UserInfo.Job2, "その他"})
        End If

    End Sub

End Class
