' Turns raw form HTML into tokens, blocks and decided field types, and marks options in choice
' groups by matching text. InterpretHTMLMain strips comments and line breaks, cuts the HTML into
' raw tokens, wraps radio inputs that lack an id in generated LABEL tags, lets HTMLTable
' preprocess the tokens, then passes the surviving tokens to AddToken and runs the block and
' decision steps in a fixed order. resdecide maps a type number to the block numbers decided for
' it, and each block's DecidedTypes holds the reverse view; RemoveConfliction keeps the two in
' step. The kana checks read each block's text plus its hint block's text to choose a reading
' script.
Option Strict Off
Option Explicit On
Partial Friend Class clsHTMLItems
	
	''' <summary>
	''' Marks the first option whose text contains Job, for three shapes of obj: a DOM element
	''' collection, a VB Collection (1-based) or a select-one element (0-based, matched on Text and
	''' set through Selected). Any error jumps to the handler, and the result is then whatever was
	''' set so far, normally False.
	''' </summary>
	Private Function SelectJobOption(ByRef obj As Object, ByRef Job As String) As Boolean
		Dim intIndex As Integer
		Dim blnHasBrother As Boolean
		Dim intCount As Integer
		Dim colOptions As Collection
		Dim objFirst, objItem, objLast As Object
		Dim strText As String
		strText = ""
		On Error GoTo ErrorHandler
		If InStr(TypeName(obj), "ElementCollection") > 0 Then
			intCount = obj.length
			' When HaveIBrother is True for the first item, a match through the parent's HTML is
			' tried before any of the passes below.
			blnHasBrother = HaveIBrother(obj.Item(0))
			If blnHasBrother AndAlso SelectOptionByName(obj, Job) Then
				SelectJobOption = True
				Exit Function
			End If
			For Each objItem In obj
				strText = objItem.Value
				If InStr(strText, Job) > 0 Then
					objItem.status = True
					SelectJobOption = True
					Exit Function
				End If
			Next
			' Second pass: labels from GetAllOptions are read at intIndex + 1 because the
			' Collection is 1-based while intIndex counts items from 0. With no labels, the item's
			' parent outerHTML is searched instead. Matches in this pass count only when
			' blnHasBrother is False.
			objFirst = obj(0)
			objLast = obj(intCount - 1)
			colOptions = GetAllOptions(objFirst, objLast, True)
			For Each objItem In obj
				If colOptions Is Nothing OrElse colOptions.Count <= 0 Then
					strText = objItem.parentElement.outerhtml
				Else
					strText = colOptions(intIndex + 1)
				End If
				If Not blnHasBrother AndAlso InStr(strText, Job) > 0 Then
					objItem.status = True
					SelectJobOption = True
					Exit Function
				End If
				intIndex = intIndex + 1
			Next
		ElseIf TypeName(obj) = "Collection" Then
			intCount = obj.Count
			For intIndex = 1 To intCount
				objItem = obj.Item(intIndex)
				strText = objItem.Value
				If InStr(strText, Job) > 0 Then
					objItem.status = True
					SelectJobOption = True
					Exit Function
				End If
			Next
		ElseIf obj.Type = "select-one" Then
			intCount = obj.length
			For intIndex = 0 To intCount - 1
				objItem = obj.Item(intIndex)
				strText = objItem.Text
				If InStr(strText, Job) > 0 Then
					objItem.Selected = True
					SelectJobOption = True
					Exit Function
				End If
			Next
		End If
ErrorHandler:
	End Function

	''' <summary>
	''' The parent's innerHTML is split at "&lt;", so each part holds one tag plus the text after
	''' it. The first part containing key supplies the tag's "value" via GetParamValue, and the item
	''' with that Value is marked. When no part matches, strValue stays "" and the result is False.
	''' </summary>
	Private Function SelectOptionByName(ByRef objs As Object, ByRef key As String) As Boolean
		Dim strParts() As String
		Dim intIndex As Integer
		Dim objItem As Object
		Dim strHTML As String = ""
		Dim strPart As String = ""
		Dim strValue As String = ""
		On Error GoTo ErrorHandler
		strHTML = objs(0).parentElement.innerHTML
		strParts = Split(strHTML, "<")
		For intIndex = LBound(strParts) To UBound(strParts)
			strPart = strParts(intIndex)
			If InStr(strPart, key) > 0 Then
				strValue = GetParamValue(strPart, "value")
				Exit For
			End If
		Next
		If strValue = "" Then
			Exit Function
		End If
		For Each objItem In objs
			If objItem.Value = strValue Then
				objItem.status = True
				SelectOptionByName = True
				Exit Function
			End If
		Next
ErrorHandler:
	End Function

	''' <summary>
	''' resdecide(1) and resdecide(2) hold block numbers decided as types 1 and 2. intCount1 +
	''' intCount2 - intCommon is the size of their union. Example: type 1 holds {5, 6} and type 2
	''' holds {5}, so the union is 2. With no last-name/first-name tag order, the type with more
	''' blocks (type 1) is dropped from block 5, leaving {6} and {5}. Equal counts and union sizes
	''' other than 1, 2 or 4 change nothing.
	''' </summary>
	Public Sub ResolveNameConfliction()
		Dim blnNameOrder As Boolean
		If resdecide(1) Is Nothing Or resdecide(2) Is Nothing Then
			Exit Sub
		End If
		Dim intCommon, intCount1, intCount2 As Integer
		Dim colCommon As Collection = GetCollectionAnd(resdecide(1), resdecide(2))
		intCommon = colCommon.Count
		If intCommon = 0 Then
			Exit Sub
		End If
		intCount1 = resdecide(1).Count
		intCount2 = resdecide(2).Count
		Dim blkSecond, blkFirst As clsHTMLItemBlock
		Dim strTags As String = ""
		Select Case intCount1 + intCount2 - intCommon
			Case 1
				' A single block carries both types, so it keeps only type 1.
				RemoveConfliction(colCommon, 2)
			Case 2
				If intCount1 = 2 Then
					blkFirst = Blocks(resdecide(1)(1))
					blkSecond = Blocks(resdecide(1)(2))
					strTags = blkFirst.GetAllTags()
					blnNameOrder = InstrMulti(strTags, New String() {"lastname", "familyname", "sei", "lname"}) > 0
					strTags = blkSecond.GetAllTags()
					blnNameOrder = blnNameOrder AndAlso InstrMulti(strTags, New String() {"firstname", "fname"}) > 0
					If blnNameOrder Then
						RemoveConfliction(colCommon, 2)
					End If
				End If
				If Not blnNameOrder Then
					If intCount1 > intCount2 Then
						RemoveConfliction(colCommon, 1)
					ElseIf intCount2 > intCount1 Then
						RemoveConfliction(colCommon, 2)
					End If
				End If
			Case 4
				If intCount1 > intCount2 Then
					RemoveConfliction(colCommon, 1)
				ElseIf intCount2 > intCount1 Then
					RemoveConfliction(colCommon, 2)
				End If
		End Select
	End Sub

	''' <summary>
	''' Only the case where one block carries both type 9 and type 11 is handled: type 11 is removed
	''' from it.
	''' </summary>
	Public Sub ResolveZipCityConfliction()
		If resdecide(9) Is Nothing Or resdecide(11) Is Nothing Then
			Exit Sub
		End If
		Dim intCount11, intCommon, intCount9 As Integer
		Dim colCommon As Collection = GetCollectionAnd(resdecide(9), resdecide(11))
		intCommon = colCommon.Count
		If intCommon = 0 Then
			Exit Sub
		End If
		intCount9 = resdecide(9).Count
		intCount11 = resdecide(11).Count
		Select Case intCount9 + intCount11 - intCommon
			Case 1
				RemoveConfliction(colCommon, 11)
		End Select
	End Sub

	''' <summary>
	''' Pairwise comparison, so a value found twice in col1 and once in col2 is added twice. The
	''' result is never Nothing: missing or empty inputs give an empty Collection.
	''' </summary>
	Public Function GetCollectionAnd(ByRef col1 As Collection, ByRef col2 As Collection) As Collection
		Dim colResult As New Collection
		If col1 Is Nothing Or col2 Is Nothing Then
			Return colResult
		End If
		If col1.Count = 0 Or col2.Count = 0 Then
			Return colResult
		End If
		Dim intI, intJ As Integer
		For intI = 1 To col1.Count
			For intJ = 1 To col2.Count
				If col1(intI) = col2(intJ) Then
					colResult.Add(col1(intI))
				End If
			Next
		Next
		Return colResult
	End Function

	''' <summary>
	''' For each block in colConf, typ is removed from that block's DecidedTypes and the block is
	''' removed from resdecide(typ). Both inner loops run backwards so that Remove does not shift
	''' entries not yet visited, and every duplicate is removed.
	''' </summary>
	Private Sub RemoveConfliction(ByRef colConf As Collection, ByVal typ As Integer)
		Dim intBlock As Integer
		Dim colDecided As Collection
		Dim intI, intJ As Integer
		For intI = 1 To colConf.Count
			intBlock = colConf(intI)
			colDecided = Blocks(intBlock).DecidedTypes
			For intJ = colDecided.Count To 1 Step -1
				If colDecided(intJ) = typ Then
					colDecided.Remove(intJ)
				End If
			Next
			For intJ = resdecide(typ).Count To 1 Step -1
				If resdecide(typ)(intJ) = intBlock Then
					resdecide(typ).Remove(intJ)
				End If
			Next
		Next
	End Sub

	''' <summary>
	''' Walks FillingTags from the end, moving out each entry that contains Value and keeping the
	''' text before "=". Inserting before position 1 restores the original order: for "a=x", "b=x",
	''' "b" is added first and then "a" goes in front of it. An entry without "=" makes Left raise,
	''' and the tags collected so far are returned.
	''' </summary>
	Private Function SeparateFillingTags(ByRef Value As String) As Collection
		Dim intIndex, intPos As Integer
		Dim strTag As String = ""
		On Error GoTo ErrorHandler
		SeparateFillingTags = New Collection
		For intIndex = FillingTags.Count To 1 Step -1
			strTag = FillingTags(intIndex).ToString()
			If InStr(strTag, Value) > 0 Then
				intPos = InStr(strTag, "=")
				If SeparateFillingTags.Count = 0 Then
					SeparateFillingTags.Add(Left(strTag, intPos - 1))
				Else
					SeparateFillingTags.Add(Left(strTag, intPos - 1), , 1)
				End If
				FillingTags.Remove(intIndex)
			End If
		Next
		Exit Function
ErrorHandler:
	End Function

	''' <summary>
	''' Blocks are checked in order, and the first block that names a script decides the result. The
	''' romaji words are tested first, then hiragana, then katakana. If colTypes is Nothing, the
	''' result is Nothing rather than "".
	''' </summary>
	Private Function CheckKanaType(ByRef colTypes As Collection) As String
		Dim blnNameHint As Boolean
		Dim blnFound As Boolean
		Dim intIndex As Integer
		Dim strType As String
		Dim blk As clsHTMLItemBlock
		Dim strText As String = ""
		strType = ""
		blnNameHint = False
		If colTypes Is Nothing Then
			Exit Function
		End If
		blnFound = False
		intIndex = 1
		strType = ""
		While intIndex <= colTypes.Count
			blk = Blocks(colTypes(intIndex))
			strText = blk.GetAllText()
			If Not IsNothing(blk.HintBlock) Then
				strText = strText & " " & blk.HintBlock.GetAllText()
			End If
			strText = strText.ToLower()
			' This fixed sentence mentions アルファベット only as a fallback, so it must not count as a
			' romaji hint. It also contains かな, so such a block is typed HIRAGANA by the next
			' check.
			If InStr(strText, "かなで表記できないお名前の方は、アルファベット") > 0 Then
			ElseIf InstrMulti(strText, New String() {"ローマ", "ﾛｰﾏ", "英字", "ｱﾙﾌｧﾍﾞｯﾄ", "アルファベット"}) <> 0 Then
				blnFound = True
				strType = "ROME"
				Exit While
			End If
			If InstrMulti(strText, New String() {"ひらがな", "ふりがな", "かな"}) <> 0 Then
				strType = "HIRAGANA"
				blnFound = True
				Exit While
			End If
			' Half-width katakana wording is excluded first because strings such as 半角カナ also
			' contain カナ.
			If InstrMulti(strText, New String() {"半角カタカナ", "半角ｶﾀｶﾅ", "半角カナ", "半角ｶﾅ"}) <> 0 Then
			ElseIf InstrMulti(strText, New String() {"カタカナ", "フリガナ", "カナ", "ｶﾀｶﾅ", "ﾌﾘｶﾞﾅ"}) <> 0 Then
				blnFound = True
				strType = "KATAKANA"
				Exit While
			End If
			If InstrMulti(strText, New String() {"family", "first", "last"}) > 0 Then
				If InstrMulti(strText, New String() {"name"}) > 0 Then
					blnNameHint = True
				End If
			End If
			intIndex = intIndex + 1
		End While
		' Fallbacks: katakana when the page mentioned フリガナ anywhere, otherwise ROME when English
		' first/last/family plus "name" appeared.
		If Not blnFound And boolKatakanaFurigana Then
			strType = "KATAKANA"
			blnFound = True
		End If
		If Not blnFound Then
			If blnNameHint Then
				strType = "ROME"
			End If
		End If
		CheckKanaType = strType
	End Function

	''' <summary>
	''' Joins the text of all the blocks and reports every script it finds, each at most once, in
	''' order of first detection. The text is not lowercased here, since all the keywords are
	''' Japanese.
	''' </summary>
	Private Function mcolCheckKanaType(ByRef colTypes As Collection) As Collection
		Dim blnHiragana, blnKatakana, blnRome As Boolean
		Dim colResult As Collection
		Dim intIndex As Integer
		Dim blk As clsHTMLItemBlock
		Dim strText As String = ""
		colResult = New Collection
		If colTypes Is Nothing Then
			Exit Function
		End If
		intIndex = 1
		While intIndex <= colTypes.Count
			blk = Blocks(colTypes(intIndex))
			strText = strText & " " & blk.GetAllText()
			If Not IsNothing(blk.HintBlock) Then
				strText = strText & " " & blk.HintBlock.GetAllText()
			End If
			intIndex = intIndex + 1
		End While
		If InStr(strText, "かなで表記できないお名前の方は、アルファベット") > 0 Then
		ElseIf InstrMulti(strText, New String() {"ローマ", "ﾛｰﾏ", "英字", "ｱﾙﾌｧﾍﾞｯﾄ", "アルファベット"}) <> 0 Then
			If Not blnRome Then
				colResult.Add("ROME")
			End If
			blnRome = True
		End If
		If InstrMulti(strText, New String() {"ひらがな"}) <> 0 Then
			If Not blnHiragana Then
				colResult.Add("HIRAGANA")
			End If
			blnHiragana = True
		End If
		If InstrMulti(strText, New String() {"半角カタカナ", "半角ｶﾀｶﾅ", "半角カナ", "半角ｶﾅ"}) <> 0 Then
		ElseIf InstrMulti(strText, New String() {"カタカナ", "カナ", "ｶﾀｶﾅ"}) <> 0 Then
			If Not blnKatakana Then
				colResult.Add("KATAKANA")
			End If
			blnKatakana = True
		End If
		If InstrMulti(strText, New String() {"ふりがな"}) <> 0 Then
			If Not blnHiragana Then
				colResult.Add("HIRAGANA")
			End If
			blnHiragana = True
		End If
		If InstrMulti(strText, New String() {"フリガナ", "ﾌﾘｶﾞﾅ"}) <> 0 Then
			If Not blnKatakana Then
				colResult.Add("KATAKANA")
			End If
			blnKatakana = True
		End If
		If InstrMulti(strText, New String() {"かな"}) <> 0 Then
			If Not blnHiragana Then
				colResult.Add("HIRAGANA")
			End If
			blnHiragana = True
		End If
		If colResult.Count = 0 AndAlso boolKatakanaFurigana Then
			colResult.Add("KATAKANA")
		End If
		mcolCheckKanaType = colResult
	End Function

	''' <summary>
	''' After the first tag whose special value is pref, the next tag is inspected. A selectable tag
	''' ends the search. An INPUT or TEXTAREA causes "$$住所$$" to be inserted right after the pref
	''' token (the After argument). $CR$ and &lt;BR&gt; are stripped only for the test, and errors
	''' are ignored.
	''' </summary>
	Private Sub msubAddAdditionalTokens()
		Dim lngIndex As Long
		Dim lngPrefIndex As Long = 0
		Dim strTagName As String
		Dim strToken As String = ""
		Try
			For lngIndex = 1 To colToken.Count
				strToken = colToken(lngIndex)
				strToken = strToken.Replace("$CR$", "").Replace("<BR>", "")
				If lngPrefIndex = 0 AndAlso strToken.StartsWith("<") AndAlso GetTagValue(strToken, "special") = "pref" Then
					lngPrefIndex = lngIndex
				ElseIf lngPrefIndex > 0 AndAlso strToken <> "" AndAlso strToken.StartsWith("<") Then
					If IsSelectableTag(strToken) Then
						Exit Sub
					End If
					strTagName = GetTagValue(strToken, "")
					Select Case strTagName
						Case "INPUT", "TEXTAREA"
							colToken.Add("$$住所$$", , , lngPrefIndex)
							Exit Sub
					End Select
				End If
			Next
		Catch ex As Exception
		End Try
	End Sub

	''' <summary>
	''' Gives each radio INPUT that has no id a generated id and inserts "&lt;LABEL id=...&gt;"
	''' right after it. The label closes with "&lt;/LABEL&gt;" inserted before the next tag once
	''' text has been seen, or before the next radio input.
	''' </summary>
	Private Sub msubPreprocessRadioLabel()
		Dim blnTextFound As Boolean
		Dim blnCloseLabel As Boolean
		Dim intIndex As Integer = 0
		Dim lblCurrent As HTMLLabel
		Do
			intIndex = intIndex + 1
			If intIndex > mcolRawTokens.Count Then
				Exit Do
			End If
			Dim strID, strIDAttr As String
			Dim strToken As String = mcolRawTokens(intIndex)
			If strToken.StartsWith("<") Then
				If Not IsNothing(lblCurrent) Then
					blnCloseLabel = blnTextFound OrElse (strToken.StartsWith("<INPUT") And GetTagValue(strToken, "type") = "radio")
					If blnCloseLabel Then
						' Inserting before intIndex pushes the current tag to intIndex + 1. The
						' increment follows it there, and strToken still holds that tag for the
						' radio check below.
						mcolRawTokens.Add("</LABEL>", , intIndex)
						intIndex = intIndex + 1
						lblCurrent = Nothing
					End If
				End If
				If strToken.StartsWith("<INPUT") AndAlso GetTagValue(strToken, "type") = "radio" AndAlso GetTagValue(strToken, "id") = "" Then
					strID = mstrGetMyID()
					strIDAttr = " id=""" & strID & """"
					strToken = strToken.Insert(strToken.Length - 1, strIDAttr)
					' Remove followed by Add with Before at the same index replaces the token in
					' place. The later increment skips the inserted LABEL.
					mcolRawTokens.Remove(intIndex)
					mcolRawTokens.Add(strToken, , intIndex)
					lblCurrent = New HTMLLabel(strID)
					mcolHTMLLabels.Add(strID, lblCurrent)
					mcolRawTokens.Add("<LABEL " & strIDAttr & ">", , intIndex + 1)
					blnTextFound = False
					intIndex = intIndex + 1
				End If
			Else
				blnTextFound = True
			End If
		Loop
	End Sub

	Public Function InterpretHTMLMain(ByVal html As String, ByVal vlngFormNumber As Long) As Boolean
		Dim objItems As clsHTMLItems
		Dim objTable As HTMLTable
		Dim intStart, intEnd As Integer
		Dim strAttr As String
		Dim strToken As String = ""
		On Error GoTo ErrorHandler
		' objItems is always Me, so calls through it and direct calls reach the same instance.
		If objItems Is Nothing Then
			objItems = Me
		End If
		objItems.Clear()
		mblnFirstTableNotFound = True
		Do
			intStart = InStr(html, "<!--")
			If intStart <= 0 Then
				Exit Do
			End If
			intEnd = InStr(intStart, html, "-->")
			If intEnd <= 0 Or intEnd < intStart Then
				Exit Do
			End If
			' InStr is 1-based and String.Remove is 0-based. For "a<!--x-->b": intStart = 2 and
			' intEnd = 7, so Remove(1, 8) leaves "ab". An unterminated comment stops the stripping
			' and is kept.
			html = html.Remove(intStart - 1, intEnd - intStart + 3)
		Loop
		' Line breaks and &nbsp; are removed, not turned into spaces, so text on neighbouring
		' lines joins into one word.
		html = html.Replace(vbLf, "")
		html = html.Replace(vbCr, "")
		html = html.Replace("&nbsp;", "")
		' Only ever set to True here; both kana checks fall back to KATAKANA on it.
		If InStr(html, "フリガナ") > 0 Then
			objItems.boolKatakanaFurigana = True
		End If
		If InStr(html, "ab0") > 0 Then
			flagConvention = True
		Else
			flagConvention = False
		End If
		Dim strType As String = ""
		mcolRawTokens = New Collection
		' The loop ends only when html is empty, so it relies on CutToken consuming the string. At
		' least one token is always added.
		Do
			strToken = CutToken(html)
			mcolRawTokens.Add(strToken)
			If html = "" Then
				Exit Do
			End If
		Loop
		msubPreprocessRadioLabel()
		objTable = New HTMLTable
		objTable.ParentHTMLItems = Me
		objTable.Preprocess(mcolRawTokens)
		' IMG tags become their alt text, or a separator line when the height is 1. Image inputs
		' give their alt text. Buttons give only a 〒 token when their value contains 〒. Hidden,
		' submit and reset inputs are dropped. Every other tag is registered with the form number,
		' and text passes through unchanged.
		For Each strToken In mcolRawTokens
			If strToken.StartsWith("<") Then
				strType = GetTagValue(strToken, "type")
				If strToken.StartsWith("<IMG") Then
					strAttr = GetTagValue(strToken, "alt")
					If strAttr <> "" Then
						AddToken(strAttr)
					Else
						strAttr = GetTagValue(strToken, "height")
						If strAttr = "1" Then
							AddToken("---------------------------------------")
						End If
					End If
				ElseIf strType = "image" Then
					strAttr = GetTagValue(strToken, "alt")
					If strAttr <> "" Then
						AddToken(strAttr)
					End If
				ElseIf strType = "button" Then
					If InStr(GetTagValue(strToken, "value"), "〒") > 0 Then
						AddToken("〒")
					End If
				Else
					Select Case strType
						Case "hidden", "submit", "reset"
						Case Else
							RegisterTagName(strToken, vlngFormNumber)
							objItems.AddToken(strToken)
					End Select
				End If
			Else
				objItems.AddToken(strToken)
			End If
		Next
		CleanupTagName()
		msubAddAdditionalTokens()
		objItems.MakeBlocks()
		objItems.CheckNameAndKeyword()
		objItems.DivideBlock2()
		objItems.AdjustBlock()
		' When DecideConventionTags returns True, the generic steps are skipped. Otherwise the
		' conflicts are resolved after Decide and Complement have filled resdecide, and before
		' DecideFillingTags.
		If Not objItems.DecideConventionTags() Then
			msubSetHintBlock()
			objItems.Decide()
			objItems.Complement()
			objItems.ResolveNameConfliction()
			objItems.ResolveZipCityConfliction()
			objItems.DecideFillingTags()
		End If
		' Success means at least one filling tag was decided. The error path also clears
		' mblnFirstTableNotFound.
		If objItems.FillingTags.Count >= 1 Then
			Return True
		End If
		Return False
ErrorHandler:
		mblnFirstTableNotFound = False
		Return False
	End Function
End Class
