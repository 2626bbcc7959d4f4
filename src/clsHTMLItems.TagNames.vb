' Renames and resolves form field names and collects convention fill-in values.
' DecideConventionTags gathers keys from every block, looks up each value and stores the non-empty
' ones as "key=value" strings in FillingTags, which GetFillingTagValue then searches by prefix.
' RegisterTagName counts repeated name attributes in mTagNames. For non-radio tags it also
' rewrites the tag with a generated abnt name and records {original name, occurrence} in
' mTagNameTable. GetDocItem uses that table to find the matching element in a loaded document, and
' CleanBlocks strips CR and drops meaningless blocks.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports mshtml
Partial Friend Class clsHTMLItems
	
    ''' <summary>
    ''' Grows by one for each renamed tag, so each generated name in this instance gets a new
    ''' numeric suffix.
    ''' </summary>
    Dim MassNameCount As Integer
    Public Function DecideConventionTags() As Boolean
        ' Returns False when conventions are off or no keys are found, and True only after the
        ' values are looked up.
        If flagConvention = False Then Exit Function
        Dim i As Integer
        Dim FSTColl As New Collection
        Dim sKey As String
        Dim sValue As String
        'Find a block, then convert to items-collection to find cases
        For i = 1 To Blocks.Count
            'Because Mixed Codes are together to Block, there are occasions blocks may tangle. 4 Aug 2015
            Blocks.Item(i).CollectConventionTags(FSTColl)
        Next
        If FSTColl.Count = 0 Then Exit Function
        'Got valid FSTs, obtain their values
        sValue = ""
        For i = 1 To FSTColl.Count
            sKey = CStr(FSTColl.Item(i))
            sValue = GetConventionValue(sKey)
            ' Keys with an empty value are not stored, so GetFillingTagValue returns "" for them.
            If sValue <> "" Then
                FillingTags.Add(FSTColl.Item(i) & "=" & sValue)
            End If
        Next
        DecideConventionTags = True
    End Function
	Private Function GetFillingTagValue(ByVal lhs As String) As String
		Dim fstName As String
		Dim findKey As String
        Dim i As Integer
		
		GetFillingTagValue = ""
		' Appending "=" stops key "ab" from matching an "abc=..." entry, and the first match wins;
		' for example, "city=Tokyo" yields "Tokyo".
		findKey = lhs & "="
        For i = 1 To FillingTags.Count
            fstName = FillingTags.Item(i).ToString
			If fstName.StartsWith(findKey) Then
				GetFillingTagValue = fstName.Substring(findKey.Length)
				Exit For
			End If
		Next 
	End Function
	Private Sub RegisterTagName(ByRef token As String, ByVal vlngFormNumber As Long)
		Dim sName As String
		Dim newName As String
        Dim newTagName As String
        Dim i As Integer
        Dim n As Integer
        Dim flagTagFound As Boolean
        Dim sType As String
        Dim wEntry As Object
        Dim nameEntry As Object

        '2011/07/29 if name does not exist or no value, skip the rest
        n = 1
        flagTagFound = False
        sName = GetTagValue(token, "name")
        If sName = "" Then Exit Sub

        ' Any error from here on jumps to the handler, which records the name with count 1 and
        ' renames the tag there.
        On Error GoTo FIRST_SECTION_END
        For i = 1 To mTagNames.Count
            wEntry = mTagNames.Item(i)
            If wEntry(0) = sName Then
                flagTagFound = True
                ' n is this tag's occurrence of the name, so a second input named "q" gets n=2;
                ' the entry is removed and re-added to update the count under the same key.
                n = wEntry(1) + 1
                mTagNames.Remove(sName)
                Exit For
            End If
        Next
        nameEntry = New Object() {sName, n}
        mTagNames.Add(nameEntry, sName)
        sType = GetTagValue(token, "type")

        ' Radio tags are counted but keep their name, since their group name is shared.
        Select Case sType
            Case "radio"
                Exit Sub
        End Select

        MassNameCount += 1
        If vlngFormNumber >= 1 Then
            ' For example, form 2 with counter 5 gives "abnt2_5", and form 0 gives "abnt5".
            newName = "abnt" & vlngFormNumber & "_" & MassNameCount
        Else
            newName = "abnt" & MassNameCount
        End If

        'up to this point token is TAG(" name="&sName&").Need to find global name table.
        newTagName = " name=" & newName
        ' Only the first " name=" becomes " orgnm=", and the new name goes before the last
        ' character, so "<input name=q>" becomes "<input orgnm=q name=abnt1>".
        token = Replace(token, " name=", " orgnm=", 1, 1) 'Preserve old name
        token = token.Insert(token.Length - 1, newTagName)
        mTagNameTable.Add(nameEntry, newName)

        Exit Sub
FIRST_SECTION_END:
        nameEntry = New Object() {sName, 1}
        mTagNames.Add(nameEntry, sName)
        sType = GetTagValue(token, "type")

        Select Case sType
            Case "radio"
                Exit Sub
        End Select

        MassNameCount += 1
        If vlngFormNumber >= 1 Then
            newName = "abnt" & vlngFormNumber & "_" & MassNameCount
        Else
            newName = "abnt" & MassNameCount
        End If
        token = Replace(token, " name=", " orgnm=", 1, 1) 'Preserve old name
        ' Replaces the final character with the new name and ">", which gives the same result as
        ' the insert above when the tag ends in ">".
        token = Left(token, Len(token) - 1) & " name=" & newName & ">"
        mTagNameTable.Add(nameEntry, newName)
    End Sub

    Private Sub CleanupTagName()
    End Sub
	Private Function GetDocItem(ByRef doc As Object, ByVal Name As String) As Object
        Dim m As Integer
        Dim wName As Object
        Dim iobject As Object
        Dim preservedItems As New Collection
        Dim allObject As mshtml.IHTMLElementCollection
        Dim wItem As Object
        Dim getNameFromObject As String
        Dim lngSeqNo As Integer

        '-----4 Aug 2015
        On Error GoTo UseOriginalName
        allObject = doc.all 'by default, all colelction. 14 Apr 2007
        ' Names not produced by RegisterTagName are looked up directly in the document.
        If Not Name.StartsWith("abnt") Then
            GetDocItem = doc.All.nameditem(Name)
            Exit Function
        End If

        ' A generated name missing from the table raises an error, which falls back to the direct
        ' lookup.
        wItem = mTagNameTable.Item(Name)
        wName = wItem(0)
        lngSeqNo = wItem(1)
        iobject = doc.all.nameditem(wName)
        ' When several elements share the original name, a collection comes back; hidden ones are
        ' skipped and the stored occurrence picks from the rest by 1-based position.
        If VB.InStr(VB.TypeName(iobject), "ElementColl") > 0 Then
            On Error Resume Next
            For m = 0 To iobject.length - 1
                getNameFromObject = ""
                wItem = iobject.item(m)
                getNameFromObject = wItem.tagname
                If wItem.Type = "hidden" Then
                    'hidden does not exist in Japanese, try matching
                Else
                    'Eliminate this because preservedItems are used in Judge condition,
                    'and duplicate abntNNNnn show up.
                    preservedItems.Add(iobject.Item(m))
                End If
            Next
            GetDocItem = preservedItems.Item(lngSeqNo)
        Else
            GetDocItem = iobject
        End If
        Exit Function
UseOriginalName:
        GetDocItem = doc.all.nameditem(Name)
    End Function

    Public Sub CleanBlocks()
        Dim i As Integer
        Dim flagMeaningless As Boolean
        ' Walks backwards so Remove(i) does not shift blocks not yet visited.
        For i = Blocks.Count To 1 Step -1
            With CType(Blocks.Item(i), clsHTMLItemBlock)
                .CleanCR()
                flagMeaningless = .IsMeaningless
            End With
            If flagMeaningless = True Then Blocks.Remove(i)
        Next
    End Sub
End Class
