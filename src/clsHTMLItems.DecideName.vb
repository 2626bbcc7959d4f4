' Assigns role labels to name-related input fields. It reads lists of block indices from
' resdecide, gathers each block's tags through CollectTags, and appends "tag=LABEL" strings or
' FillingTag objects to FillingTags. Labels for kana readings carry a kana mode suffix taken from
' mcolCheckKanaType or CheckKanaType, with HIRAGANA as the fallback. Each Decide function returns
' False without adding anything when its resdecide slot is Nothing or empty. The helper routines
' rewrite colToken entries in place to add or strip a " special=" attribute, and collect the
' blocks marked with the pref special.
Option Strict Off
Option Explicit On

Partial Friend Class clsHTMLItems


	Public Function DecideNameKanaTags() As Boolean
		Dim headlen As Integer
		Dim SpaceLen As Integer
		Dim added As Boolean
		Dim wstartidx As Collection
		Dim nokn As Integer
		Dim arr As Collection
		Dim cbk1 As clsHTMLItemBlock
		Dim Lastblocks As Collection
		Dim klen As Integer
		Dim tags2 As Collection
		Dim Kmode As String
		Dim wtype As String

		Kmode = ""
		wtype = ""
		' Block indices from slot 2 drive the labels. An empty slot 1 is set to Nothing so that
		' one Is Nothing test can gate the structural check below.
		Lastblocks = resdecide(2)
		If Lastblocks Is Nothing Then
			GoTo FunctionExit
		End If
		If Lastblocks.Count = 0 Then
			GoTo FunctionExit
		End If
		cbk1 = Blocks(Lastblocks(1))
		wstartidx = resdecide(1)
		If (Not wstartidx Is Nothing) Then
			If wstartidx.Count = 0 Then
				wstartidx = Nothing
			End If
		End If
		' Kana mode is chosen in this order: the first per-block kana type, then the type of the
		' slot 1 blocks, then HIRAGANA.
		arr = mcolCheckKanaType(Lastblocks)
		If arr.Count = 0 Then
			If Not wstartidx Is Nothing Then
				Kmode = CheckKanaType(wstartidx)
			End If
		Else
			Kmode = arr.Item(1)
		End If
		If Kmode = "" Then
			Kmode = "HIRAGANA"
		End If
		tags2 = CollectTags(Lastblocks)

		added = False
		' Structural matching runs only for a single block when slot 1 has no blocks. The block
		' reports headlen, nokn, SpaceLen and klen, and only the listed combinations are accepted.
		' Example with Kmode HIRAGANA and two tags: headlen 0, SpaceLen 1, nokn 1, klen 1 gives
		' NAME and then NAMEHIRAGANA. The headlen 1, SpaceLen 0 variant puts the kana label first.
		If Lastblocks.Count = 1 Then
			If wstartidx Is Nothing Then
				If tags2.Count = 2 Then
					cbk1.CheckNameKanaStruct2(headlen, nokn, SpaceLen, klen)
					If headlen = 0 AndAlso SpaceLen = 1 AndAlso nokn = 1 AndAlso klen = 1 Then
						FillingTags.Add(tags2(1) & "=NAME")
						FillingTags.Add(tags2(2) & "=NAME" & Kmode)
						added = True
					ElseIf headlen = 1 AndAlso SpaceLen = 0 AndAlso nokn = 1 AndAlso klen = 1 Then
						FillingTags.Add(tags2(1) & "=NAME" & Kmode)
						FillingTags.Add(tags2(2) & "=NAME")
						added = True
					End If
				ElseIf tags2.Count = 3 Then
					cbk1.CheckNameKanaStruct3(headlen, nokn, SpaceLen, klen)
					' With three tags, nokn and klen split the tags between name and kana labels,
					' and each two-tag group is numbered 1 and 2. For example, nokn 2 with klen 1
					' yields NAME1, NAME2, then NAME plus Kmode.
					If headlen = 0 And SpaceLen = 1 And nokn = 1 And klen = 2 Then
						FillingTags.Add(tags2(1) & "=NAME")
						FillingTags.Add(tags2(2) & "=NAME" & Kmode & "1")
						FillingTags.Add(tags2(3) & "=NAME" & Kmode & "2")
						added = True
					ElseIf headlen = 0 And SpaceLen = 1 And nokn = 2 And klen = 1 Then
						FillingTags.Add(tags2(1) & "=NAME1")
						FillingTags.Add(tags2(2) & "=NAME2")
						FillingTags.Add(tags2(3) & "=NAME" & Kmode)
						added = True
					ElseIf headlen = 1 And SpaceLen = 0 And nokn = 1 And klen = 2 Then
						FillingTags.Add(tags2(1) & "=NAME" & Kmode & "1")
						FillingTags.Add(tags2(2) & "=NAME" & Kmode & "2")
						FillingTags.Add(tags2(3) & "=NAME")
						added = True
					ElseIf headlen = 1 And SpaceLen = 0 And nokn = 2 And klen = 1 Then
						FillingTags.Add(tags2(1) & "=NAME" & Kmode)
						FillingTags.Add(tags2(2) & "=NAME1")
						FillingTags.Add(tags2(3) & "=NAME2")
						added = True
					End If
				ElseIf tags2.Count = 4 Then
					cbk1.CheckNameKanaStruct4(headlen, nokn, SpaceLen, klen)
					If headlen = 0 And SpaceLen = 1 And nokn = 2 And klen = 2 Then
						FillingTags.Add(tags2(1) & "=NAME1")
						FillingTags.Add(tags2(2) & "=NAME2")
						FillingTags.Add(tags2(3) & "=NAME" & Kmode & "1")
						FillingTags.Add(tags2(4) & "=NAME" & Kmode & "2")
						added = True
					ElseIf headlen = 1 And SpaceLen = 0 And nokn = 2 And klen = 2 Then
						FillingTags.Add(tags2(1) & "=NAME" & Kmode & "1")
						FillingTags.Add(tags2(2) & "=NAME" & Kmode & "2")
						FillingTags.Add(tags2(3) & "=NAME1")
						FillingTags.Add(tags2(4) & "=NAME2")
						added = True
					End If
				End If
			End If
		End If

		If added Then
			DecideNameKanaTags = added
		Else
			' Labels here depend on tag count alone, used when structural matching was skipped or
			' matched no accepted combination. Zero tags or more than four add nothing and return
			' False.
			If tags2.Count = 1 Then
				If cbk1.RequiredNoSpace Then
					FillingTags.Add(tags2(1) & "=NAME" & Kmode & "_NOSPACE")
				Else
					FillingTags.Add(tags2(1) & "=NAME" & Kmode)
				End If
				added = True
			ElseIf tags2.Count = 2 Then
				' When two kana types were detected across two or more blocks, each tag takes its
				' matching entry of arr as a suffix instead of a numbered Kmode.
				If arr.Count = 2 AndAlso Lastblocks.Count >= 2 Then
					FillingTags.Add(tags2(1) & "=NAME" & arr(1))
					FillingTags.Add(tags2(2) & "=NAME" & arr(2))
				Else
					FillingTags.Add(tags2(1) & "=NAME" & Kmode & "1")
					FillingTags.Add(tags2(2) & "=NAME" & Kmode & "2")
				End If
				added = True
			ElseIf tags2.Count = 3 Then
				FillingTags.Add(tags2(1) & "=NAME1")
				FillingTags.Add(tags2(2) & "=NAME2")
				FillingTags.Add(tags2(3) & "=NAME" & Kmode)
				added = True
			ElseIf tags2.Count = 4 Then
				FillingTags.Add(tags2(1) & "=NAME1")
				FillingTags.Add(tags2(2) & "=NAME2")
				FillingTags.Add(tags2(3) & "=NAME" & Kmode & "1")
				FillingTags.Add(tags2(4) & "=NAME" & Kmode & "2")
				added = True
			Else
				added = False
			End If
			DecideNameKanaTags = added
		End If
FunctionExit:
	End Function


	Public Function DecideFullNameTags() As Boolean
		Dim hasSpace As Boolean
		Dim tags2 As Collection
		Dim arr1 As Collection
		Dim added As Boolean
		Dim c As clsHTMLItemBlock
		Dim wtype As String
		Dim kmode As String
		Dim wtags1 As Collection

		wtype = ""
		kmode = ""
		' Name fields come from slot 1. Kana mode comes from these blocks, else from the slot 2
		' blocks, else HIRAGANA, and it only shapes the labels passed to the block or used in the
		' fallback.
		wtags1 = resdecide(1)
		If wtags1 Is Nothing Then
			GoTo FunctionExit
		End If
		If wtags1.Count = 0 Then
			GoTo FunctionExit
		End If
		kmode = CheckKanaType(wtags1)
		If kmode = "" Then
			tags2 = resdecide(2)
			If (Not tags2 Is Nothing) Then kmode = CheckKanaType(tags2)
		End If
		If kmode = "" Then
			kmode = "HIRAGANA"
		End If
		tags2 = CollectTags(wtags1)
		If tags2.Count = 1 Then
			If wtags1.Count = 1 Then
				c = Blocks(wtags1(1))
				' hasSpace takes RequiredNoSpace from the only block. With several blocks it stays
				' False and plain NAME is used.
				hasSpace = c.RequiredNoSpace
			End If
			If hasSpace Then
				FillingTags.Add(tags2(1) & "=NAME_NOSPACE")
			Else
				FillingTags.Add(tags2(1) & "=NAME")
			End If
			added = True
		ElseIf tags2.Count = 2 Then
			If wtags1.Count = 1 Then
				' Only a lone block is asked to split the tags. Its result entries are appended to
				' the tag names unchanged, with no "=" added here. Several blocks, or a Nothing
				' result, fall through to the numbered labels.
				arr1 = Blocks(wtags1(1)).DecideNameKana2(tags2, "NAME" & kmode)
			End If
			If arr1 Is Nothing Then
				FillingTags.Add(tags2(1) & "=NAME1")
				FillingTags.Add(tags2(2) & "=NAME2")
			Else
				FillingTags.Add(tags2(1) & arr1(1))
				FillingTags.Add(tags2(2) & arr1(2))
			End If
			added = True
		ElseIf tags2.Count = 3 Then
			If wtags1.Count = 1 Then
				arr1 = Blocks(wtags1(1)).DecideNameKana3(tags2, "NAME" & kmode)
			End If
			If arr1 Is Nothing Then
				FillingTags.Add(tags2(1) & "=NAME1")
				FillingTags.Add(tags2(2) & "=NAME2")
				FillingTags.Add(tags2(3) & "=NAME" & kmode)
			Else
				FillingTags.Add(tags2(1) & arr1(1))
				FillingTags.Add(tags2(2) & arr1(2))
				FillingTags.Add(tags2(3) & arr1(3))
			End If
			added = True
		ElseIf tags2.Count = 4 Then
			If wtags1.Count = 1 Then
				arr1 = Blocks(wtags1(1)).DecideNameKana4(tags2, "NAME" & kmode)
			End If
			If arr1 Is Nothing Then
				FillingTags.Add(tags2(1) & "=NAME1")
				FillingTags.Add(tags2(2) & "=NAME2")
				FillingTags.Add(tags2(3) & "=NAME" & kmode & "1")
				FillingTags.Add(tags2(4) & "=NAME" & kmode & "2")
			Else
				FillingTags.Add(tags2(1) & arr1(1))
				FillingTags.Add(tags2(2) & arr1(2))
				FillingTags.Add(tags2(3) & arr1(3))
				FillingTags.Add(tags2(4) & arr1(4))
			End If
			added = True
		Else
			added = False
		End If
		DecideFullNameTags = added
FunctionExit:
	End Function


	Public Function DecideHandleNameTags() As Boolean
		Dim tags1 As Collection
		Dim tags2 As Collection
		Dim kmode As String
		Dim added As Boolean
		Dim wtype As String

		wtype = ""
		kmode = ""
		' Slot 16 lists the handle-name blocks. Only the first collected tag is labelled, and any
		' further tags stay unlabelled.
		tags1 = resdecide(16)
		If tags1 Is Nothing Then
			GoTo FunctionExit
		End If
		If tags1.Count = 0 Then
			GoTo FunctionExit
		End If
		tags2 = CollectTags(tags1)
		If tags2.Count >= 1 Then
			FillingTags.Add(tags2(1) & "=HANDLENAME")
			added = True
		Else
			added = False
		End If
		DecideHandleNameTags = added
FunctionExit:
	End Function


	''' <summary>
	''' Finds the last colToken entry that starts with "&lt;" plus tag and inserts " special=Value"
	''' before its final character. For example, tag input with value pref turns "&lt;input
	''' name=a&gt;" into "&lt;input name=a special=pref&gt;". Matching is by prefix, and at most one
	''' token changes.
	''' </summary>
	Private Sub SetSpecial(ByRef tag As String, ByRef Value As String)
		Dim S As String
		Dim R As String
		Dim T As String
		Dim i As Integer
		S = ""
		T = ""
		S = "<" & tag
		R = " special=" & Value
		For i = colToken.Count To 1 Step -1
			T = colToken(i)
			If T.StartsWith(S) Then
				T = T.Insert(T.Length - 1, R)
				' Adding after position i and then removing i leaves the rewritten token at index
				' i, so colToken order is kept.
				colToken.Add(T, , , i)
				colToken.Remove(i)
				Exit For
			End If
		Next 
	End Sub


	''' <summary>
	''' Walks colToken backwards and strips every occurrence of " special=Value" from the last
	''' matching token that contains it. Matching tokens without the attribute are passed over.
	''' </summary>
	Private Sub msubRemoveSpecial(ByRef tag As String, ByRef Value As String)
		Dim S As String
		Dim R As String
		Dim T As String
		Dim i As Integer
		S = ""
		T = ""
		S = "<" & tag
		R = " special=" & Value
		For i = colToken.Count To 1 Step -1
			T = colToken(i)
			If T.StartsWith(S) Then
				If InStr(T, R) > 0 Then
					T = T.Replace(R, "")
					colToken.Add(T, , , i)
					colToken.Remove(i)
					Exit For
				End If
			End If
		Next 
	End Sub


	''' <summary>
	''' Returns the indices of blocks whose special is pref, or Nothing when none match, because the
	''' collection is created only on the first match. Matching blocks that are not made only of
	''' selectable tags also get name and keyword check code 11.
	''' </summary>
	Private Function DecidePref() As Collection
		Dim cbk1 As clsHTMLItemBlock
		Dim j As Integer
		Dim arr As Collection
		Dim hasPref As Boolean
		For j = 1 To Blocks.Count
			cbk1 = Blocks(j)
			If cbk1.HasSpecial("pref") Then
				If arr Is Nothing Then arr = New Collection
				arr.Add(j)
				hasPref = True
				If cbk1.HasOnlySelectableTags = False Then
					cbk1.SetCheckName(11)
					cbk1.SetCheckKeyword(11)
				End If
			End If
		Next 
		DecidePref = arr
	End Function


	''' <summary>
	''' colBlocks holds indices into Blocks. Each block appends to one shared collection, so tags
	''' come out in block order. An empty index list returns an empty collection.
	''' </summary>
	Private Function CollectTags(ByRef colBlocks As Collection, Optional ByRef selectable As Boolean = False) As Collection
		Dim arr As New Collection
		Dim k As Integer
		Dim cbk As clsHTMLItemBlock
		For k = 1 To colBlocks.Count
			cbk = Blocks(colBlocks(k))
			cbk.CollectTags(arr, selectable)
		Next 
		CollectTags = arr
	End Function


	''' <summary>
	''' Takes the first block that reports a yeartype special or radio type and labels that tag's
	''' name attribute as BIRTHYEARTYPE.
	''' </summary>
	Private Function mblnSearchYearType(ByRef colBlocks As Collection, ByRef coltags As Collection) As Boolean
		Dim i As Integer
		Dim wType As String
		Dim k As Object
		Dim result As String
		Dim cbk As clsHTMLItemBlock
		Dim ftag As FillingTag
		wType = ""
		result = ""
		For i = 1 To colBlocks.Count
			cbk = Blocks(colBlocks(i))
			wType = cbk.GetSpecial("yeartype")
			If wType = "" Then wType = cbk.GetRadioType("yeartype")
			If wType <> "" Then
				' Counts marker occurrences by the drop in length. The marker is 16 characters, so
				' three occurrences shorten wType by 48 and give k = 3. More than ten returns
				' False with nothing added.
				result = Replace(wType, "special=yeartype", "")
				k = (Len(wType) - Len(result)) \ Len("special=yeartype")
				If k > 10 Then
					mblnSearchYearType = False
					GoTo FunctionExit
				End If
				Exit For
			End If
		Next 
		' wType is still empty here when no block matched, including when colBlocks is empty.
		If IsNothing(wType) Then
			mblnSearchYearType = False
			GoTo FunctionExit
		End If
		If wType = "" Then
			mblnSearchYearType = False
			GoTo FunctionExit
		End If
		ftag = New FillingTag(Me)
		ftag.SourceTag = wType
		wType = GetTagValue(wType, "name")
		ftag.LHS = wType
		ftag.RHS = "BIRTHYEARTYPE"
		FillingTags.Add(ftag)
		' Every coltags entry equal to the labelled name is removed from the caller's collection.
		' Looping backwards keeps the remaining indices valid during removal.
		For i = coltags.Count To 1 Step -1
			If coltags(i) = wType Then
				coltags.Remove(i)
			End If
		Next 
		mblnSearchYearType = True
FunctionExit:
	End Function

	Public Sub DebugPrint()
		On Error Resume Next
	End Sub

End Class
