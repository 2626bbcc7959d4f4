' Fills birth-date and birth-year fields of an HTML form from UserInfo values, choosing the filler
' by the target element's tagName and type: radio inputs go to the radio fillers, checkboxes get
' nothing, other inputs and textareas get text, and SELECT elements get an option chosen.
' FillBirthYearType picks the era select and sets the shared boolYearJapan flag when the user's
' era name is found there. FillBirthYear and FillBirthYearCount read that flag to use the era year
' in place of the Western-calendar value, so the era field has to be filled before the year
' fields. All routines but SelectOptionMulti run under On Error Resume Next, so a missing element
' or property leaves the field untouched instead of raising.
Option Strict Off
Option Explicit On
Partial Friend Class clsHTMLItems
	
	
	' 出生年
	
	
	'------------------------------------------------------------------------------
	'  機能：  氏名の組み立て
	'　引数：　セレクト要素
	'  戻値：
	'------------------------------------------------------------------------------
	Private Sub FillTextSelectObj(ByRef obj As Object, ByVal ParamArray vstrRHSs() As String)
		
		Dim i As Integer
		
		Dim strTagName As String
		Dim strType As String
		
		Dim Elm As Object
		
		strType = ""
		strTagName = ""
		
		On Error Resume Next
		
		' Under On Error Resume Next every later property read on an unset object would fail
		' silently, so returning here skips that work.
		If IsNothing(obj) Then
			Exit Sub
		End If
		
		' A collection of elements is walked one element at a time, skipping hidden inputs, and
		' each element is filled by a recursive call with the same values.
		If InStr(TypeName(obj), "HTMLElementCollection") > 0 Then
			For i = 0 To obj.length - 1
				Elm = obj(i)
				If Elm.Type <> "hidden" Then
					FillTextSelectObj(Elm, vstrRHSs)
				End If
			Next 
			Exit Sub
		End If
		
		strTagName = obj.tagName
		If strTagName = "INPUT" Or strTagName = "TEXTAREA" Then
			strType = obj.Type
			
			Select Case strType
				Case "radio"
					' Radio and text inputs take only the first value while a SELECT gets the
					' whole list; with no values, vstrRHSs(0) fails and the skipped error leaves
					' the field empty.
					Call FillRadioObj(obj, vstrRHSs(0))
				Case "checkbox"
				' Checkboxes match this case and receive no value.
				Case Else
					Call FillTextObj(obj, vstrRHSs(0))
			End Select
		ElseIf strTagName = "SELECT" Then 
			Call FillSelectObj(obj, vstrRHSs)
		ElseIf strTagName <> "" Then 
			
		End If
		
	End Sub
	
	
	'------------------------------------------------------------------------------
	'  機能：  生年月日の組み立て
	'　引数：  Ｗｅｂドキュメント、左辺引数、右辺引数１、右辺引数２
	'  戻値：
	'  備考：実際には西暦を求める
	'------------------------------------------------------------------------------
	Private Sub FillBirthDate(ByRef doc As Object, _
						ByRef lhs As Object, ByRef rhs As String, _
						Optional ByRef rhs2 As String = "")
		
		Dim objTarget As Object
		Dim strTagName As String
		Dim strType As String
		
		strType = ""
		strTagName = ""
		
		On Error Resume Next
		
		' If GetDocItem finds nothing, the tagName read fails, strTagName stays empty and none of
		' the branches runs.
		objTarget = GetDocItem(doc, lhs)
		
		strTagName = objTarget.tagName
		If strTagName = "INPUT" Or strTagName = "TEXTAREA" Then
			strType = objTarget.Type
			
			Select Case strType
				Case "radio"
					Call FillRadio(doc, lhs, rhs)
				Case "checkbox"
				Case Else
					Call FillText(doc, lhs, rhs)
			End Select
		ElseIf strTagName = "SELECT" Then 
			' 生年月日（西暦）の組み立て
			Call FillBirthYear(doc, lhs, "BIRTHYEAR")
		ElseIf strTagName <> "" Then 
			
		End If
		
	End Sub
	
	
	'------------------------------------------------------------------------------
	'  機能：  生年月日（西暦）の組み立て
	'　引数：  Ｗｅｂドキュメント、左辺引数、右辺引数１、右辺引数２
	'  戻値：
	'------------------------------------------------------------------------------
	Private Sub FillBirthYear(ByRef doc As Object, ByRef lhs As Object, ByRef rhs As String, Optional ByVal vblnJapan As Boolean = False)
		
		Dim objTarget As Object
		Dim strTagName As String
		Dim strType As String
		
		Dim strVal As String
		
		Dim intLen As Integer
		
		strType = ""
		strTagName = ""
		strVal = ""
		
		On Error Resume Next
		
		objTarget = GetDocItem(doc, lhs)
		
		' The era year is taken when vblnJapan is set or an era type was chosen before, as the Select
		' branch below is chosen by boolYearJapan.
		If vblnJapan Or boolYearJapan Then
			strVal = CStr(UserInfo.BirthYearJapan)
		Else
			strVal = UserInfo.GetUserInfo(rhs)
		End If
		
		' A DispHTMLElementCollection has no single tagName, so the tag is left empty and none of
		' the fill branches runs for it.
		If TypeName(objTarget) = "DispHTMLElementCollection" Then
			strTagName = ""
		Else
			strTagName = objTarget.tagName
		End If
		If strTagName = "INPUT" Or strTagName = "TEXTAREA" Then
			strType = objTarget.Type
			
			Select Case strType
				Case "radio"
					Call FillRadio(doc, lhs, strVal)
				Case "checkbox"
				Case Else
					Call FillText(doc, lhs, strVal)
			End Select
		ElseIf strTagName = "SELECT" And Not boolYearJapan Then  '年号の場合は取りあえず無視する
			
			' 生年月日セレクトの場合
			If rhs = "BIRTHYEAR" Then
				
				' 生年月日セレクトの場合、セレクト項目の長さチェック
				' 4桁から始まる場合は、その規則で実現する
				intLen = Len(Trim(objTarget.Item(2).innerHTML))
				' The third option (Item(2)) decides the key: two characters use BIRTHYEAR34,
				' three use BIRTHYEAR234, anything else BIRTHYEAR; text longer than four
				' characters is replaced by the value's length, so innerHTML "1985年" with value
				' "1985" measures 4 and uses BIRTHYEAR.
				If intLen > 4 Then
					intLen = Len(Trim(objTarget.Item(2).Value))
				End If
				
				Select Case intLen
					Case 2
						Call FillSelect(doc, lhs, UserInfo.GetUserInfo("BIRTHYEAR34"), "", "")
					Case 3
						Call FillSelect(doc, lhs, UserInfo.GetUserInfo("BIRTHYEAR234"), "", "")
					Case Else
						Call FillSelect(doc, lhs, UserInfo.GetUserInfo("BIRTHYEAR"), "", "")
				End Select
			Else
				' Any key other than BIRTHYEAR is looked up as given and its value selected.
				Call FillSelect(doc, lhs, UserInfo.GetUserInfo(rhs), "", "")
			End If
			
		ElseIf strTagName = "SELECT" And boolYearJapan Then
			' 生年月日セレクトの場合
			Call FillSelect(doc, lhs, strVal, "", "")
			
		ElseIf strTagName <> "" Then 
			
		End If
		
	End Sub
	
	
	'------------------------------------------------------------------------------
	'  機能：  生年月日（西暦）の組み立て
	'　引数：  Ｗｅｂドキュメント、左辺引数、右辺引数１
	'  戻値：
	'------------------------------------------------------------------------------
	Private Sub FillBirthYearCount(ByRef doc As Object, ByRef lhs As Object, ByRef rhs As String)
		
		Dim CountYearFields As Integer
		Dim YearFieldNo As Integer
		
		Dim objTarget As Object
		Dim strTagName As String
		Dim strType As String
		
		Dim strVal As String
		
		Dim intLen As Integer
		
		strType = ""
		strTagName = ""
		strVal = ""
		
		On Error Resume Next
		
		objTarget = GetDocItem(doc, lhs)
		
		' Same value choice as FillBirthYear, but only boolYearJapan decides it here.
		If boolYearJapan Then
			strVal = CStr(UserInfo.BirthYearJapan)
		Else
			strVal = UserInfo.GetUserInfo(rhs)
		End If
		
		strTagName = objTarget.tagName
		If strTagName = "INPUT" Or strTagName = "TEXTAREA" Then
			strType = objTarget.Type
			
			Select Case strType
				Case "radio"
					Call FillRadio(doc, lhs, strVal)
				Case "checkbox"
				Case Else
					Call FillText(doc, lhs, strVal)
			End Select
		ElseIf strTagName = "SELECT" And Not boolYearJapan Then  '年号 の場合は取りあえず無視する
			
			' 生年月日セレクトの場合
			If rhs = "BIRTHYEARCNT" Then
				' BIRTHYEARCNT is 12 characters, so a key such as BIRTHYEARCNT21 (length 14) gives
				' CountYearFields = 2 from position 13 and YearFieldNo = 1 from the last character.
				' A key of any other shape leaves CountYearFields at 0, and no option is selected.
				CountYearFields = 1
			ElseIf Len(rhs) = Len("BIRTHYEARCNT") + 2 Then 
				CountYearFields = CInt(Mid(rhs, Len("BIRTHYEARCNT") + 1, 1))
				YearFieldNo = CInt(Right(rhs, 1))
			End If
			
			' Counts 1 and 2 choose the key by the third option's text length; counts 3 and 4
			' build it from YearFieldNo, so count 3 field 2 reads BIRTHYEAR3 and count 4 field 2
			' reads BIRTHYEAR2; count 3 field 1 selects nothing.
			Select Case CountYearFields
				Case 1
					'生年月日セレクトの場合、セレクト項目の長さチェック
					intLen = Len(Trim(objTarget.Item(2).innerHTML))
					If intLen > 4 Then
						intLen = Len(Trim(objTarget.Item(2).Value))
					End If
					Select Case intLen
						Case 2
							Call FillSelect(doc, lhs, UserInfo.GetUserInfo("BIRTHYEAR34"), "", "")
						Case 3
							Call FillSelect(doc, lhs, UserInfo.GetUserInfo("BIRTHYEAR234"), "", "")
						Case Else
							Call FillSelect(doc, lhs, UserInfo.GetUserInfo("BIRTHYEAR"), "", "")
					End Select
				Case 2
					Select Case YearFieldNo
						Case 1
							' First of two year selects: one-character options take BIRTHYEAR3,
							' two-character options BIRTHYEAR12, and any other length selects
							' nothing.
							Select Case Len(Trim(objTarget.Item(2).innerHTML))
								Case 1
									Call FillSelect(doc, lhs, UserInfo.GetUserInfo("BIRTHYEAR3"), "", "")
								Case 2
									Call FillSelect(doc, lhs, UserInfo.GetUserInfo("BIRTHYEAR12"), "", "")
							End Select
						Case Else
							' Second of two year selects: one-character options take BIRTHYEAR4,
							' two-character options BIRTHYEAR34.
							Select Case Len(Trim(objTarget.Item(2).innerHTML))
								Case 1
									Call FillSelect(doc, lhs, UserInfo.GetUserInfo("BIRTHYEAR4"), "", "")
								Case 2
									Call FillSelect(doc, lhs, UserInfo.GetUserInfo("BIRTHYEAR34"), "", "")
							End Select
					End Select
				Case 3
					If YearFieldNo = 1 Then
					Else
						Call FillSelect(doc, lhs, UserInfo.GetUserInfo("BIRTHYEAR" & CStr(YearFieldNo + 1)), "", "")
					End If
				Case 4
					Call FillSelect(doc, lhs, UserInfo.GetUserInfo("BIRTHYEAR" & CStr(YearFieldNo)), "", "")
			End Select
		ElseIf strTagName = "SELECT" And boolYearJapan Then
			
			' 生年月日セレクトの場合
			If rhs = "BIRTHYEARCNT" Then
				CountYearFields = 1
			ElseIf Len(rhs) = Len("BIRTHYEARCNT") + 2 Then 
				' The era branch reads the same two digits after the BIRTHYEARCNT prefix, so
				' BIRTHYEARCNT21 gives 2 and 1.
				CountYearFields = CInt(Mid(rhs, Len("BIRTHYEARCNT") + 1, 1))
				YearFieldNo = CInt(Right(rhs, 1))
			End If
			
			Select Case CountYearFields
				Case 1
					' A single era select receives the whole era year.
					Call FillSelect(doc, lhs, strVal, "", "")
				Case 2
					' With two era selects the first takes the tens digit and the second the ones
					' digit; era year 7 gives "0" and "7", and 63 gives "6" and "3".
					If YearFieldNo = 1 Then
						If Len(strVal) = 1 Then
							Call FillSelect(doc, lhs, CStr(0), "", "")
						Else
							Call FillSelect(doc, lhs, Left(strVal, 1), "", "")
						End If
					Else
						Call FillSelect(doc, lhs, Right(strVal, 1), "", "")
					End If
			End Select
		ElseIf strTagName <> "" Then 
			
		End If
		
	End Sub
	
	
	'------------------------------------------------------------------------------
	'  機能：  生年月日（西暦）の組み立て
	'　引数：  Ｗｅｂドキュメント、左辺引数、右辺引数１、右辺引数２
	'  戻値：
	'------------------------------------------------------------------------------
	Private Sub FillBirthYearType(ByRef doc As Object, ByRef lhs As Object, ByRef rhs As String)
		
		Dim objTarget As Object
		Dim strTagName As String
		Dim strType As String
		Dim strVal As String
		
		Dim strYear As String
		
		strType = ""
		strTagName = ""
		strVal = ""
		strYear = ""
		
		On Error Resume Next
		
		objTarget = GetDocItem(doc, lhs)
		
		' Text and radio inputs always receive the fixed value 西暦, the Western-calendar label.
		strTagName = objTarget.tagName
		If strTagName = "INPUT" Or strTagName = "TEXTAREA" Then
			strType = objTarget.Type
			
			Select Case strType
				Case "radio"
					Call FillRadioObj(objTarget, "西暦")
				Case "checkbox"
				Case Else
					Call FillText(doc, lhs, "西暦")
			End Select
		ElseIf strTagName = "SELECT" Then 
			' 生年月日の年号の選択
			strVal = objTarget.innerHTML
			' Full-width and ASCII spaces are removed from the option markup so that era names
			' match by substring whatever spacing the page uses.
			strVal = strVal.Replace("　", "")
			strVal = strVal.Replace(" ", "")
			
			' When the select offers 西暦 it is chosen and boolYearJapan is left unchanged;
			' otherwise the user's era name is searched for, and only when found is the flag set
			' for the later year fills.
			If InStr(strVal, "西暦") > 0 Then
				Call FillSelect(doc, lhs, "西暦", "", "")
			Else
				strYear = UserInfo.BirthYearType
				If InStr(strVal, strYear) > 0 Then
					boolYearJapan = True
					Call FillSelect(doc, lhs, strYear, "", "")
				End If
			End If
		End If
		
	End Sub
	
	'------------------------------------------------------------------------------
	'  機能　：  HTMLタグを取り去る（下部モジュール用）
	'  引数　：  文字列（HTML）
	'  戻り値：  結果の文字列
	'------------------------------------------------------------------------------
	Private Function mstrRemoveTags(ByVal vstrText As String) As String
		
		Dim i As Integer
		Dim sTmp As String
		Dim sTmpOut As String
		Dim bFlag As Boolean
		
		On Error Resume Next
		
		bFlag = False
		' Angle brackets are kept but every character between them becomes a space, so the result
		' has the input's length and positions; "a<b>c" becomes "a< >c".
		For i = 0 To vstrText.Length - 1
			sTmp = vstrText.Chars(i)
			If sTmp = "<" Then
				sTmpOut = sTmpOut & sTmp
				bFlag = True
			ElseIf sTmp = ">" Then 
				sTmpOut = sTmpOut & sTmp
				bFlag = False
			ElseIf bFlag = True Then 
				sTmpOut = sTmpOut & " "
			Else
				sTmpOut = sTmpOut & sTmp
			End If
		Next 
		mstrRemoveTags = sTmpOut
		
	End Function
	
	'------------------------------------------------------------------------------
	'  機能：  セレクト項目のうち１個を選択する（コンマド区切りによる複数キー対応）
	'　引数：  左辺変数、右辺値
	'------------------------------------------------------------------------------
	Private Function SelectOptionMulti(ByRef vobjSelect As Object, ByVal ParamArray vstrKeys() As String) As Boolean
		
		Dim sKeys As String
		Dim vstrArr() As String
		Dim vstrKey As String
		Dim objKeys As Collection
		Dim vstrKey1 As String
		
		sKeys = ""
		
		objKeys = New Collection
		
		Try
			For	Each vstrKey In vstrKeys
				
				' Each argument may hold several comma-separated keys; they are flattened into one
				' comma-joined string and also collected one by one, so ("a,b", "c") gives "a,b,c"
				' and keys a, b and c.
				vstrArr = vstrKey.Split(","c)
				For	Each vstrKey1 In vstrArr
					If sKeys = "" Then
						sKeys = vstrKey1
					Else
						sKeys = sKeys & "," & vstrKey1
					End If
					objKeys.Add(vstrKey1)
				Next 
				
			Next 
			
			' The joined string is tried first; only if that fails is each key tried alone in
			' order, stopping at the first that selects an option, and an exception leaves the
			' result False.
			If mblnSelectOption(vobjSelect, sKeys, False, False) Then
				SelectOptionMulti = True
				Exit Function
			Else
				For	Each vstrKey In objKeys
					If SelectOption(vobjSelect, vstrKey, False) Then
						SelectOptionMulti = True
						Exit Function
					End If
				Next 
				SelectOptionMulti = False
			End If
			
		Catch ex As Exception
		End Try
		
	End Function
End Class
