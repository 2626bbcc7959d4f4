' Turns the form inputs found for address, telephone, fax and mobile-phone fields into fill rules.
' Each rule is appended to FillingTags as "tag=EXPRESSION", and the chosen expression depends on
' how many input tags a field has and on the text of its blocks. Each Decide method takes block
' keys from a resdecide slot, gets the tag names through CollectTags, and reads block helpers such
' as GetAllText, HasNoHyphen and Is2Tel. mblnSolveConflict removes keys from two resdecide
' collections in place, so any later read of those slots sees the reduced sets.
Partial Friend Class clsHTMLItems

    ''' <summary>
    ''' Spreads the address parts over the tags in coltags, using the text of the blocks in
    ''' colTypes, and returns True when it added at least one rule. With zero tags it adds nothing
    ''' and returns False. Example with two tags: resFill(9), (10) and (12) all False, no
    ''' prefecture-only wording, boolHasApart False and no "都道府県" in the block. The first tag gets
    ''' "=+ZIPT+PREF+ADDRESS1" and the second gets "=ADDRESS2+ADDRESS3+ADDRESS4".
    ''' </summary>
    Private Function DecideCityTagsSub(ByRef colTypes As Collection, ByRef coltags As Collection, ByVal boolHasApart As Boolean) As Boolean
        Dim strFillValue(4) As String
        Dim intTel() As Integer
        Dim BlockCheck As clsHTMLItemBlock
        Dim strTag As String
        Dim strAllText As String
        Dim ZipOnly As Boolean
        Dim isConst As Boolean

        strTag = ""
        ReDim intTel(4)
        ZipOnly = False
        strAllText = ""

        ' A single tag gets the whole address. The one exception is a block whose text asks for
        ' the prefecture only, which gets just "=PREF".
        If coltags.Count = 1 Then
            If Not IsNothing(colTypes) Then
                If colTypes.Count = 1 Then
                    BlockCheck = Blocks.Item(colTypes.Item(1))
                    strAllText = BlockCheck.GetAllText()
                    ' The prefecture-only check runs only when there is exactly one block. With no
                    ' colTypes, or more than one block, the full address expression is used.
                    ZipOnly = InStrMulti(strAllText, "都道府県のみ", "都道府県だけ", "都道府県名のみ", "都道府県名だけ") > 0
                End If
            End If

            If ZipOnly Then
                strFillValue(1) = "=PREF"
            Else
                strFillValue(1) = "="
                strTag = GetFillingTagValue(coltags.Item(1))
                ' A tag whose filling value is "ZIP" always gets ZIPT. In that case PREF is added
                ' as well, whatever resFill(10) holds.
                If Not resFill(9) Or strTag = "ZIP" Then
                    strFillValue(1) = strFillValue(1) & "ZIPT+PREF"
                ElseIf Not resFill(10) Then
                    strFillValue(1) = strFillValue(1) & "PREF"
                End If

                strFillValue(1) = strFillValue(1) & "+ADDRESS1+ADDRESS2+ADDRESS3"

                If Not resFill(12) Then
                    strFillValue(1) = strFillValue(1) & "+ADDRESS4"
                End If
            End If
            Me.FillingTags.Add(coltags.Item(1) & strFillValue(1))
            isConst = True
        ElseIf coltags.Count = 2 Then
            If colTypes.Count = 1 Then
                BlockCheck = Blocks.Item(colTypes.Item(1))
                ' Here isConst is used for a while as a flag for "the block mentions 都道府県". It is
                ' set back to True once the rules are added.
                ZipOnly = BlockCheck.IsZipAndOther()
                isConst = InStr(BlockCheck.GetAllText(), "都道府県") > 0
            End If


            strFillValue(1) = "="
            strFillValue(2) = "="
            If resFill(9) = False Then
                strFillValue(1) = strFillValue(1) & "+ZIPT"
            Else
                ' When resFill(9) is True, ZipOnly is cleared. So the "PREF alone in the second
                ' field" layout applies only when ZIPT goes into the first field.
                ZipOnly = False
            End If
            If resFill(10) = False Then
                If ZipOnly Then
                    strFillValue(2) = "=PREF"
                Else
                    strFillValue(1) = strFillValue(1) & "+PREF"
                End If
            End If

            If resFill(12) Then
                If ZipOnly Then
                    strFillValue(2) = strFillValue(2) & "+ADDRESS1+ADDRESS2+ADDRESS3"
                Else
                    strFillValue(1) = strFillValue(1) & "+ADDRESS1"
                    strFillValue(2) = "=ADDRESS2+ADDRESS3"
                End If

            Else
                ' The first value is still "=" only when both resFill(9) and resFill(10) are True.
                ' In that case the address lines alone are split between the two tags, and
                ' boolHasApart decides whether ADDRESS4 stands alone.
                If strFillValue(1) = "=" Then
                    If boolHasApart Then
                        strFillValue(1) = "=ADDRESS1+ADDRESS2+ADDRESS3"
                        strFillValue(2) = "=ADDRESS4"
                    Else
                        strFillValue(1) = "=ADDRESS1"
                        strFillValue(2) = "=ADDRESS2+ADDRESS3+ADDRESS4"
                    End If


                ElseIf ZipOnly Then
                    strFillValue(2) = strFillValue(2) & "+ADDRESS1+ADDRESS2+ADDRESS3+ADDRESS4"
                Else
                    If boolHasApart Then
                        strFillValue(1) = strFillValue(1) & "+ADDRESS1+ADDRESS2+ADDRESS3"
                        strFillValue(2) = "=ADDRESS4"
                    Else
                        ' If the block mentions the prefecture, the first tag keeps only zip and
                        ' prefecture. The second tag then receives all four address lines.
                        If isConst Then
                            strFillValue(1) = strFillValue(1)
                            strFillValue(2) = "=ADDRESS1+ADDRESS2+ADDRESS3+ADDRESS4"
                        Else
                            strFillValue(1) = strFillValue(1) & "+ADDRESS1"
                            strFillValue(2) = "=ADDRESS2+ADDRESS3+ADDRESS4"
                        End If

                    End If

                End If


            End If
            Me.FillingTags.Add(coltags.Item(1) & strFillValue(1))
            Me.FillingTags.Add(coltags.Item(2) & strFillValue(2))
            isConst = True
        ElseIf coltags.Count = 3 Then
            'ZIP PREF CITY
            strFillValue(1) = "="
            If Not resFill(9) Then
                strFillValue(1) = strFillValue(1) & "+ZIPT"
            End If
            If Not resFill(10) Then
                strFillValue(1) = strFillValue(1) & "+PREF"
            End If
            If resFill(12) Then
                strFillValue(1) = strFillValue(1) & "+ADDRESS1"
                strFillValue(2) = "=ADDRESS2"
                strFillValue(3) = "=ADDRESS3"
            Else
                strFillValue(1) = strFillValue(1) & "+ADDRESS1"
                strFillValue(2) = "=ADDRESS2+ADDRESS3"
                strFillValue(3) = "=ADDRESS4"
            End If

            Me.FillingTags.Add(coltags.Item(1) & strFillValue(1))
            Me.FillingTags.Add(coltags.Item(2) & strFillValue(2))
            Me.FillingTags.Add(coltags.Item(3) & strFillValue(3))
            isConst = True
        ElseIf coltags.Count >= 4 Then
            'ZIP PREF CITY
            strFillValue(1) = "="
            If Not resFill(9) Then
                strFillValue(1) = strFillValue(1) & "+ZIPT"
            End If
            If Not resFill(10) Then
                strFillValue(1) = strFillValue(1) & "+PREF"
            End If
            If strFillValue(1) <> "=" Then

                ' In this branch tag 4 is added before tags 2 and 3. In the other branch it is
                ' added after them, so the order of entries in FillingTags differs between the
                ' two.
                Me.FillingTags.Add(coltags.Item(1) & strFillValue(1))
                If Not resFill(12) Then
                    Me.FillingTags.Add(coltags.Item(4) & "=ADDRESS4")
                End If
                Me.FillingTags.Add(coltags.Item(2) & "=ADDRESS1")
                Me.FillingTags.Add(coltags.Item(3) & "=ADDRESS2+ADDRESS3")
            Else
                Me.FillingTags.Add(coltags.Item(2) & "=ADDRESS1")
                Me.FillingTags.Add(coltags.Item(3) & "=ADDRESS2+ADDRESS3")
                If Not resFill(12) Then
                    Me.FillingTags.Add(coltags.Item(4) & "=ADDRESS4")
                End If

            End If

            isConst = True
        Else
            isConst = False
        End If

        Return isConst

    End Function

    ''' <summary>
    ''' Builds the telephone fill rules from the blocks in resdecide(13). It returns False without
    ''' adding anything when that slot is Nothing or empty, or when no tag layout matches.
    ''' </summary>
    Public Function DecideTelTags() As Boolean

        Dim isConst As Boolean
        Dim hasOkWords As Boolean

        Dim items As Collection

        Dim i As Integer

        Dim objBlockCheck As clsHTMLItemBlock

        Dim strAllText As String

        Dim TelCollection As Collection

        TelCollection = Me.resdecide(13)

        If TelCollection Is Nothing Then Exit Function
        If TelCollection.Count = 0 Then Exit Function

        ' The text of all telephone blocks is joined, so OK-words in any one of them switch every
        ' rule to its TEL_OR_MOBILE variant.
        For i = 1 To TelCollection.Count
            objBlockCheck = Blocks.Item(TelCollection.Item(i))
            strAllText = strAllText & objBlockCheck.GetAllText
        Next

        If InStrMulti(strAllText, Dic.MOBILE_OK_WORDS_C) > 0 Then
            hasOkWords = True
        End If
        items = Me.CollectTags(TelCollection, False)
        ' With one tag, the whole number goes in. The first block's HasNoHyphen picks the variant
        ' without hyphens.
        If items.Count = 1 Then
            objBlockCheck = Blocks.Item(TelCollection.Item(1))
            If Not IsNothing(objBlockCheck) Then
                If objBlockCheck.HasNoHyphen Then

                    If hasOkWords Then
                        Me.FillingTags.Add(items.Item(1) & "=TEL_OR_MOBILE_TEL_NO_HYPHEN")
                    Else
                        Me.FillingTags.Add(items.Item(1) & "=TEL_NO_HYPHEN")
                    End If
                Else
                    If hasOkWords Then
                        Me.FillingTags.Add(items.Item(1) & "=TEL_OR_MOBILE_TEL")
                    Else
                        Me.FillingTags.Add(items.Item(1) & "=TEL")
                    End If
                End If

            Else
                If hasOkWords Then
                    Me.FillingTags.Add(items.Item(1) & "=TEL_OR_MOBILE_TEL")
                Else
                    Me.FillingTags.Add(items.Item(1) & "=TEL")
                End If
            End If
            isConst = True
        ElseIf items.Count = 2 Then
            isConst = False
            ' A two-tag split (TEL1 plus TEL23) is used only when a single block holds both tags
            ' and that block reports Is2Tel. Two tags from separate blocks each get the full
            ' number instead.
            If TelCollection.Count = 1 Then
                isConst = Blocks.Item(TelCollection.Item(1)).Is2Tel
            End If

            If isConst Then
                If hasOkWords Then
                    Me.FillingTags.Add(items.Item(1) & "=TEL1_OR_MOBILE_TEL1")
                    Me.FillingTags.Add(items.Item(2) & "=TEL23_OR_MOBILE_TEL23")
                Else
                    Me.FillingTags.Add(items.Item(1) & "=TEL1")
                    Me.FillingTags.Add(items.Item(2) & "=TEL23")
                End If
            Else
                If hasOkWords Then
                    Me.FillingTags.Add(items.Item(1) & "=TEL_OR_MOBILE_TEL")
                    Me.FillingTags.Add(items.Item(2) & "=TEL_OR_MOBILE_TEL")
                Else
                    Me.FillingTags.Add(items.Item(1) & "=TEL")
                    Me.FillingTags.Add(items.Item(2) & "=TEL")
                End If
            End If
            isConst = True

        ElseIf TelCollection.Count = 3 AndAlso items.Count = 3 Then
            If Not hasOkWords Then
                Me.FillingTags.Add(items.Item(1) & "=TEL1")
                Me.FillingTags.Add(items.Item(2) & "=TEL2")
                Me.FillingTags.Add(items.Item(3) & "=TEL3")
            Else
                Me.FillingTags.Add(items.Item(1) & "=TEL1_OR_MOBILE_TEL1")
                Me.FillingTags.Add(items.Item(2) & "=TEL2_OR_MOBILE_TEL2")
                Me.FillingTags.Add(items.Item(3) & "=TEL3_OR_MOBILE_TEL3")
            End If
            isConst = True

        ElseIf items.Count >= 3 Then
            ' The number is split over three tags only for one block, or for two blocks with six
            ' tags. Example: two blocks with six tags give TEL1 to TEL3 on the first three tags,
            ' and the other three tags get no rule. Any other layout fills only the first tag,
            ' with the whole number.
            If TelCollection.Count = 1 Or (items.Count = 6 And TelCollection.Count = 2) Then
                If Not hasOkWords Then
                    Me.FillingTags.Add(items.Item(1) & "=TEL1")
                    Me.FillingTags.Add(items.Item(2) & "=TEL2")
                    Me.FillingTags.Add(items.Item(3) & "=TEL3")
                Else
                    Me.FillingTags.Add(items.Item(1) & "=TEL1_OR_MOBILE_TEL1")
                    Me.FillingTags.Add(items.Item(2) & "=TEL2_OR_MOBILE_TEL2")
                    Me.FillingTags.Add(items.Item(3) & "=TEL3_OR_MOBILE_TEL3")
                End If
            Else
                If hasOkWords Then
                    Me.FillingTags.Add(items.Item(1) & "=TEL_OR_MOBILE_TEL")
                Else
                    Me.FillingTags.Add(items.Item(1) & "=TEL")
                End If
            End If
            isConst = True
        Else
            isConst = False
        End If

        Return isConst
    End Function

    ''' <summary>
    ''' Builds the fax fill rules from resdecide(14). It follows the same tag-count layout as the
    ''' telephone rules but does not check for OK-words, and it returns False when the slot is empty
    ''' or no layout matches.
    ''' </summary>
    Public Function DecideFaxTags() As Boolean

        Dim isConst As Boolean

        Dim items As Collection

        Dim faxCollection As Collection
        Dim objBlockCheck As clsHTMLItemBlock

        faxCollection = Me.resdecide(14)

        If faxCollection Is Nothing Then Exit Function
        If faxCollection.Count = 0 Then Exit Function

        items = Me.CollectTags(faxCollection, False)
        If items.Count = 1 Then
            objBlockCheck = Blocks.Item(faxCollection.Item(1))
            If Not IsNothing(objBlockCheck) Then
                If objBlockCheck.HasNoHyphen Then
                    Me.FillingTags.Add(items.Item(1) & "=FAX_NO_HYPHEN")
                Else
                    Me.FillingTags.Add(items.Item(1) & "=FAX")
                End If

            Else
                Me.FillingTags.Add(items.Item(1) & "=FAX")
            End If
            isConst = True
        ElseIf items.Count = 2 Then
            isConst = False
            If faxCollection.Count = 1 Then
                ' The two-tag split needs one block that reports Is2Tel. The second tag then gets
                ' the second and third parts joined by the SYM_- token.
                isConst = Blocks.Item(faxCollection.Item(1)).Is2Tel
            End If
            If isConst Then
                Me.FillingTags.Add(items.Item(1) & "=FAX1")
                Me.FillingTags.Add(items.Item(2) & "=FAX2+SYM_-+FAX3")
            Else
                Me.FillingTags.Add(items.Item(1) & "=FAX")
                Me.FillingTags.Add(items.Item(2) & "=FAX")
            End If
            isConst = True
        ElseIf items.Count >= 3 Then
            Me.FillingTags.Add(items.Item(1) & "=FAX1")
            Me.FillingTags.Add(items.Item(2) & "=FAX2")
            Me.FillingTags.Add(items.Item(3) & "=FAX3")
            isConst = True
        Else
            isConst = False
        End If
        Return isConst
    End Function

    ''' <summary>
    ''' Removes block keys that are claimed by both the vintTypeHigh and the vintTypeLow resdecide
    ''' collections, changing those collections in place. It returns True when there is nothing to
    ''' resolve or when a key was removed, and False when no case applied or an exception was
    ''' caught.
    ''' </summary>
    Private Function mblnSolveConflict(ByVal vintTypeHigh As Integer, ByVal vintTypeLow As Integer _
            , Optional ByVal vblnConfirm As Boolean = False) As Boolean

        Dim blnSolveConflict As Boolean = False
        Dim objBlockCheck1 As clsHTMLItemBlock
        Dim objBlockCheck2 As clsHTMLItemBlock
        Dim objBlockCheckCommon As clsHTMLItemBlock
        Dim colHigh As Collection
        Dim colLow As Collection
        Dim colCommon As Collection

        Dim strFirst As String
        Dim strSecond As String
        Dim blnFirst As Boolean
        Dim blnSecond As Boolean


        Try

            colHigh = Me.resdecide(vintTypeHigh)
            If colHigh Is Nothing Then Return True
            If colHigh.Count = 0 Then Return True

            colLow = Me.resdecide(vintTypeLow)
            If colLow Is Nothing Then Return True
            If colLow.Count = 0 Then Return True

            colCommon = gcolGetIntersectCollection(colHigh, colLow)
            If colCommon Is Nothing Then Return True
            If colCommon.Count = 0 Then Return True


            ' Both collections have one entry and they share a key, so the two entries are the
            ' same block. The low-priority claim is dropped.
            If colHigh.Count = 1 AndAlso colLow.Count = 1 Then
                'イレギュラーな期待だが、両方残っていたらとりあえず
                '低い期待を消す
                colLow.Remove(1)
                blnSolveConflict = True

            ElseIf colHigh.Count = 2 AndAlso colLow.Count = 2 AndAlso colCommon.Count = 2 Then
                '2個期待されているが、2個とも低い期待の中。
                'つまり、毎回同じならそっちを優先する。
                'そうでなければ除外する
                If vblnConfirm Then
                    'Check email
                    objBlockCheck1 = Me.Blocks.Item(colLow.Item(1))
                    objBlockCheck2 = Me.Blocks.Item(colLow.Item(2))
                    strFirst = objBlockCheck1.GetAllTextWithHint
                    strSecond = objBlockCheck2.GetAllTextWithHint

                    blnFirst = InStrMulti(strFirst, Dic.MOBILE_MAIL_WORDS_C) > 0
                    blnSecond = InStrMulti(strSecond, Dic.MOBILE_MAIL_WORDS_C) > 0
                    ' Exactly one of the two blocks carries mobile-mail words. That block stays in
                    ' the low collection, and the other stays in the high collection. If both
                    ' blocks carry these words, or neither does, nothing is removed and False is
                    ' returned.
                    If blnFirst And Not blnSecond Then
                        colHigh.Remove(1)
                        colLow.Remove(2)
                        Return True
                    ElseIf Not blnFirst And blnSecond Then
                        colHigh.Remove(2)
                        colLow.Remove(1)
                        Return True
                    End If
                    Return False
                Else
                    ' Without confirmation, the high collection keeps its first key and the low
                    ' collection keeps its second.
                    colHigh.Remove(2)
                    colLow.Remove(1)
                    blnSolveConflict = True
                End If

            ElseIf colHigh.Count = 2 AndAlso colLow.Count = 1 AndAlso colCommon.Count = 1 Then
                '同じものが来た場合
                objBlockCheckCommon = Me.Blocks.Item(colCommon.Item(1))
                objBlockCheck1 = Me.Blocks.Item(colHigh.Item(1))
                objBlockCheck2 = Me.Blocks.Item(colHigh.Item(2))
                ' blnFirst is True only when both high-priority blocks are email-confirm blocks.
                blnFirst = objBlockCheck1.EmailConfirm And objBlockCheck2.EmailConfirm
                ' When the shared block is a confirm field and the high side does not consist of
                ' two confirm fields, the shared block stays high. Otherwise the shared key is
                ' removed from the high side, wherever it sits there.
                If vblnConfirm AndAlso objBlockCheckCommon.EmailConfirm AndAlso Not blnFirst Then
                    colLow.Remove(1)
                    blnSolveConflict = True
                ElseIf colHigh.Item(1) = colLow.Item(1) Then
                    colHigh.Remove(1)
                    blnSolveConflict = True
                ElseIf colHigh.Item(2) = colLow.Item(1) Then
                    colHigh.Remove(2)
                    blnSolveConflict = True
                End If

            ElseIf colHigh.Count = 1 AndAlso colLow.Count = 2 AndAlso colCommon.Count = 1 Then
                objBlockCheckCommon = Me.Blocks.Item(colCommon.Item(1))
                objBlockCheck1 = Me.Blocks.Item(colLow.Item(1))
                objBlockCheck2 = Me.Blocks.Item(colLow.Item(2))
                blnFirst = objBlockCheck1.EmailConfirm And objBlockCheck2.EmailConfirm

                ' This mirrors the case above. The shared confirm block moves to the low side;
                ' otherwise the matching position is removed from the low side.
                If vblnConfirm AndAlso objBlockCheckCommon.EmailConfirm AndAlso Not blnFirst Then
                    colHigh.Remove(1)
                    blnSolveConflict = True
                ElseIf colHigh.Item(1) = colLow.Item(1) Then
                    colLow.Remove(1)
                    blnSolveConflict = True
                ElseIf colHigh.Item(1) = colLow.Item(2) Then
                    colLow.Remove(2)
                    blnSolveConflict = True
                End If
            End If



            ' Any other combination of counts falls through with False and leaves both collections
            ' unchanged.
            Return blnSolveConflict

        Catch ex As Exception

        End Try

    End Function

    ''' <summary>
    ''' Builds the mobile-phone fill rules from resdecide(24). The layout is the same as in
    ''' DecideTelTags, with MOBILE_TEL names and MOBILE_TEL_OR_TEL fallbacks, and it returns False
    ''' when the slot is empty or no layout matches.
    ''' </summary>
    Public Function DecideMobileTelTags() As Boolean

        Dim isConst As Boolean
        Dim hasOkWords As Boolean

        Dim items As Collection

        Dim i As Integer

        Dim objBlockCheck As clsHTMLItemBlock

        Dim strAllText As String

        Dim TelCollection As Collection

        TelCollection = Me.resdecide(24)

        If TelCollection Is Nothing Then Exit Function
        If TelCollection.Count = 0 Then Exit Function


        items = Me.CollectTags(TelCollection, False)

        For i = 1 To TelCollection.Count
            objBlockCheck = Blocks.Item(TelCollection.Item(i))
            strAllText = strAllText & objBlockCheck.GetAllText
        Next

        ' Besides the dictionary words, the fixed phrase about people without a mobile phone also
        ' turns on the "or telephone" variants.
        If InStrMulti(strAllText, "携帯電話をお持ちでない方は他の連絡先", Dic.MOBILE_OK_WORDS_C) > 0 Then
            hasOkWords = True
        End If

        If items.Count = 1 Then
            ' objBlockCheck still holds the last block from the loop above. So the no-hyphen check
            ' here reads the last mobile block, while DecideTelTags reads the first block.
            If Not IsNothing(objBlockCheck) Then
                If objBlockCheck.HasNoHyphen Then

                    If hasOkWords Then
                        Me.FillingTags.Add(items.Item(1) & "=MOBILE_TEL_OR_TEL_NO_HYPHEN")
                    Else
                        Me.FillingTags.Add(items.Item(1) & "=MOBILE_TEL_NO_HYPHEN")
                    End If
                Else
                    If hasOkWords Then
                        Me.FillingTags.Add(items.Item(1) & "=MOBILE_TEL_OR_TEL")
                    Else
                        Me.FillingTags.Add(items.Item(1) & "=MOBILE_TEL")
                    End If
                End If

            Else
                If hasOkWords Then
                    Me.FillingTags.Add(items.Item(1) & "=MOBILE_TEL_OR_TEL")
                Else
                    Me.FillingTags.Add(items.Item(1) & "=MOBILE_TEL")
                End If
            End If
            isConst = True
        ElseIf items.Count = 2 Then
            isConst = False
            ' As with telephone numbers, the MOBILE_TEL1 and MOBILE_TEL23 split needs one block
            ' that reports Is2Tel. Otherwise both tags get the full number.
            If TelCollection.Count = 1 Then
                isConst = Blocks.Item(TelCollection.Item(1)).Is2Tel
            End If

            If isConst Then
                If hasOkWords Then
                    Me.FillingTags.Add(items.Item(1) & "=MOBILE_TEL1_OR_TEL1")
                    Me.FillingTags.Add(items.Item(2) & "=MOBILE_TEL23_OR_TEL23")
                Else
                    Me.FillingTags.Add(items.Item(1) & "=MOBILE_TEL1")
                    Me.FillingTags.Add(items.Item(2) & "=MOBILE_TEL23")
                End If
            Else
                If hasOkWords Then
                    Me.FillingTags.Add(items.Item(1) & "=MOBILE_TEL_OR_TEL")
                    Me.FillingTags.Add(items.Item(2) & "=MOBILE_TEL_OR_TEL")
                Else
                    Me.FillingTags.Add(items.Item(1) & "=MOBILE_TEL")
                    Me.FillingTags.Add(items.Item(2) & "=MOBILE_TEL")
                End If
            End If
            isConst = True

        ElseIf TelCollection.Count = 3 AndAlso items.Count = 3 Then
            If hasOkWords Then
                Me.FillingTags.Add(items.Item(1) & "=MOBILE_TEL1_OR_TEL1")
                Me.FillingTags.Add(items.Item(2) & "=MOBILE_TEL2_OR_TEL2")
                Me.FillingTags.Add(items.Item(3) & "=MOBILE_TEL3_OR_TEL3")
            Else
                Me.FillingTags.Add(items.Item(1) & "=MOBILE_TEL1")
                Me.FillingTags.Add(items.Item(2) & "=MOBILE_TEL2")
                Me.FillingTags.Add(items.Item(3) & "=MOBILE_TEL3")
            End If
            isConst = True
        ElseIf items.Count >= 3 Then
            ' One block, or two blocks with six tags, get the three-part split over the first
            ' three tags. Any other layout fills only the first tag.
            If TelCollection.Count = 1 Or (items.Count = 6 And TelCollection.Count = 2) Then
                If hasOkWords Then
                    Me.FillingTags.Add(items.Item(1) & "=MOBILE_TEL1_OR_TEL1")
                    Me.FillingTags.Add(items.Item(2) & "=MOBILE_TEL2_OR_TEL2")
                    Me.FillingTags.Add(items.Item(3) & "=MOBILE_TEL3_OR_TEL3")
                Else
                    Me.FillingTags.Add(items.Item(1) & "=MOBILE_TEL1")
                    Me.FillingTags.Add(items.Item(2) & "=MOBILE_TEL2")
                    Me.FillingTags.Add(items.Item(3) & "=MOBILE_TEL3")
                End If
            Else
                If hasOkWords Then
                    Me.FillingTags.Add(items.Item(1) & "=MOBILE_TEL_OR_TEL")
                Else
                    Me.FillingTags.Add(items.Item(1) & "=MOBILE_TEL")
                End If
            End If
            isConst = True
        Else
            isConst = False
        End If

        Return isConst
    End Function

End Class
