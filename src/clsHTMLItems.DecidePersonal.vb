' Decides which fill-in tag kinds go on the personal-data fields of the parsed form: email, age,
' birth date, sex, marriage, job, ID and password. Each Decide method takes the block indices that
' resdecide matched for its category, or in the age case falls back to scanning Blocks, and turns
' them into tag names through CollectTags. It then picks kind names and numeric suffixes from how
' many tags came back, and from flags or text of the matched blocks. Results go into the shared
' FillingTags collection, sometimes as "name=KIND" strings and sometimes as FillingTag objects.
' The birth-date method also sets resFill entries 4 to 6.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Partial Friend Class clsHTMLItems
    'Now here all about blocks.

    Public Function DecideEmailTags(ByVal vblnMobile As Boolean) As Boolean
        '携帯メールアドレス対応
        Dim numResIndex As Long
        Dim necessarycollection As Collection
        Dim fillingcollection As Collection
        Dim blnAnswered As Boolean
        Dim strTagName As String
        Dim block As clsHTMLItemBlock
        Dim i As Integer
        Dim vblnNameAndDomain As Boolean
        Dim vblnConfirm As Boolean

        '2007/02/19　携帯対応
        If vblnMobile = True Then
            ' The mobile variant reads a different resdecide slot and writes "=MOBILE_EMAIL" kinds
            ' instead of "=EMAIL". The same index also selects the typeSelectable flag passed to
            ' CollectTags.
            numResIndex = 25
            strTagName = "=MOBILE_EMAIL"
        Else
            numResIndex = 15
            strTagName = "=EMAIL"
        End If

        ' Nothing and an empty collection both mean no block matched this category. The method
        ' then returns False without touching FillingTags.
        necessarycollection = resdecide(numResIndex)
        If necessarycollection Is Nothing Then
            DecideEmailTags = False 'Not an All Answer.
            Exit Function
        ElseIf necessarycollection.Count = 0 Then
            DecideEmailTags = False 'Not an All Answer.
            Exit Function
        End If

        ' The first matched block supplies the name-and-domain and confirm flags used in the
        ' two-tag case.
        block = Blocks.Item(necessarycollection.Item(1))

        fillingcollection = CollectTags(necessarycollection, typeSelectable(numResIndex))
        'here have to have the situations be decided...:
        If fillingcollection.Count = 1 Then

            ' One tag gets the plain kind; for example, a collected tag "mail" becomes
            ' "mail=EMAIL".
            FillingTags.Add(fillingcollection.Item(1) & strTagName)
            blnAnswered = True
        ElseIf fillingcollection.Count = 2 Then
            vblnNameAndDomain = block.IsEmailNameAndDomain
            vblnConfirm = block.EmailConfirm
            If necessarycollection.Count = 2 Then
                ' Confirm counts if either of the two matched blocks sets it, so a confirm field
                ' found only in the second block still counts.
                vblnConfirm = vblnConfirm Or Blocks.Item(necessarycollection.Item(2)).EmailConfirm
            End If
            ' Confirm without a name/domain split yields two plain EMAIL entries, such as an
            ' address and its retype. A name/domain split yields numbered parts 1 and 2. Any other
            ' combination also yields two plain entries.
            If (Not vblnNameAndDomain) And vblnConfirm Then

                FillingTags.Add(fillingcollection.Item(1) & strTagName)
                FillingTags.Add(fillingcollection.Item(2) & strTagName)
            ElseIf vblnNameAndDomain Then

                ' For example, tags "a" and "b" in a name/domain block become "a=EMAIL1" and
                ' "b=EMAIL2".
                FillingTags.Add(fillingcollection.Item(1) & strTagName & "1")
                FillingTags.Add(fillingcollection.Item(2) & strTagName & "2")
            Else

                FillingTags.Add(fillingcollection.Item(1) & strTagName)
                FillingTags.Add(fillingcollection.Item(2) & strTagName)
            End If
            blnAnswered = True

        ElseIf fillingcollection.Count = 3 Then

            ' Three tags get a specific layout only when exactly two blocks matched; any other
            ' block count drops to the fallback below.
            If necessarycollection.Count = 2 Then
                ' Re-reads the first block so that its tag count can tell a single address field
                ' from a split one.
                block = Blocks.Item(necessarycollection.Item(1))
                'tagAreaに１つのタグ。
                If block.GetNumTags() = 1 Then
                    'xxx
                    FillingTags.Add(fillingcollection.Item(1) & strTagName)
                    'xxx1
                    FillingTags.Add(fillingcollection.Item(2) & strTagName & "1")
                    'xxx2
                    FillingTags.Add(fillingcollection.Item(3) & strTagName & "2")
                    ' With one tag in the first block, that tag is a whole address and the other
                    ' two are the parts 1 and 2 of a split address.
                    blnAnswered = True
                    'tagAreaに複数のタグ。
                Else
                    '2008/01/11　携帯メールアドレス対応

                    If vblnMobile = True Then
                        'xxx1
                        FillingTags.Add(fillingcollection.Item(1) & strTagName & "1")
                        'xxx2
                        FillingTags.Add(fillingcollection.Item(2) & strTagName & "2")
                        'yyy1
                        FillingTags.Add(fillingcollection.Item(3) & strTagName & "1")
                    Else
                        'xxx1
                        FillingTags.Add(fillingcollection.Item(1) & strTagName & "1")
                        'xxx2
                        FillingTags.Add(fillingcollection.Item(2) & strTagName & "2")
                        'yyy
                        FillingTags.Add(fillingcollection.Item(3) & strTagName)
                    End If
                    ' Otherwise the first two tags are the split parts. The third gets suffix 1 on
                    ' mobile, starting a second split address, and no suffix otherwise, as a whole
                    ' address.
                    blnAnswered = True
                End If
            End If
            ' Fallback: only the first two tags are numbered 1 and 2, and the third is left
            ' without an entry.
            If blnAnswered = False Then
                'xxx1
                FillingTags.Add(fillingcollection.Item(1) & strTagName & "1")
                'xxx2
                FillingTags.Add(fillingcollection.Item(2) & strTagName & "2")
                blnAnswered = True

            End If
        ElseIf fillingcollection.Count = 4 Then
            'xxx1
            FillingTags.Add(fillingcollection.Item(1) & strTagName & "1")
            'xxx2
            FillingTags.Add(fillingcollection.Item(2) & strTagName & "2")
            'yyy1
            FillingTags.Add(fillingcollection.Item(3) & strTagName & "1")
            'yyy2
            FillingTags.Add(fillingcollection.Item(4) & strTagName & "2")
            ' Four tags form two split addresses. For example, "a","b","c","d" become a=EMAIL1,
            ' b=EMAIL2, c=EMAIL1, d=EMAIL2.
            blnAnswered = True
        Else
            ' Zero tags, or more than four, add nothing and report not answered.
            blnAnswered = False
        End If

        DecideEmailTags = blnAnswered

    End Function

    Public Function DecideAgeTags() As Boolean
        Dim i As Integer
        Dim blnAgeAgeFound As Boolean
        Dim blnAnswered As Boolean
        Dim blnAgeQuestionCheck As Boolean
        Dim vcolAll As Collection
        Dim vcolNeccessary As Collection
        Dim vcolFillingTags As Collection
        Dim vblnHourei As Boolean
        Dim vclsBlock As clsHTMLItemBlock
        Dim vclsSelectable As clsHTMLItemBlock
        Dim vblnFound As Boolean
        Dim vstrSpecialTagName As String
        Dim strTagName As String  'now it only checks one name.

        strTagName = ""

        ' The resdecide result holds block indices into Blocks; the collection may be extended
        ' below.
        vcolNeccessary = resdecide(7)

        ' Nothing is replaced by a new collection so the scan below has something to add to.
        If vcolNeccessary Is Nothing Then
            vcolNeccessary = New Collection
            blnAgeQuestionCheck = True
        ElseIf vcolNeccessary.Count = 0 Then
            blnAgeQuestionCheck = True
        End If

        ' The scan runs only when resdecide gave nothing and boolAgeFound is set. Every block
        ' carrying the special "age" marker is then treated as needed, in Blocks order.
        If blnAgeQuestionCheck And boolAgeFound Then
            For i = 1 To Blocks.Count
                'ここで、法令等にかかわるキーワードをチェックし、
                'それがある場合には、この年代のブロックまたはタグを必要なものと設定する。
                'これは必要なものであるが、年代1年代2とは別に入れるものである。
                If Blocks.Item(i).HasSpecial("age") Then
                    vcolNeccessary.Add(i)
                End If
            Next i
        End If

        ' Still empty after the optional scan means there is no age field.
        If vcolNeccessary.Count = 0 Then
            DecideAgeTags = False
            Exit Function
        End If
        vclsBlock = Blocks.Item(vcolNeccessary.Item(1))

        ' The age-bracket word check applies only when a single block matched. With several
        ' blocks, blnAgeAgeFound stays False.
        If vcolNeccessary.Count = 1 Then
            If InStr(vclsBlock.GetAllText, "年代") > 0 Then
                '年代１、年代２の質問文になっているかを、チェックする。

                'このまま、どのODJに対しても有効であるとは、
                '論理的に考えることはできない。
                'だから、原本を取り込んだ段階でODJBlockにこの
                'チェックをしておいて、
                'ここではそのODJに対するblnAgeAgeFoundのプロパティを参照すべきであろう。
                blnAgeAgeFound = True
            End If
        End If
        '年代選択、年代選択１、年代選択２、
        vcolAll = CollectTags(vcolNeccessary, True)
        ' A single tag becomes AGENENDAI when its block text mentions 年代 (age bracket), and AGE
        ' otherwise.
        If vcolAll.Count = 1 Then
            If blnAgeAgeFound Then
                'これはどうもブロックをまとめきれない場合で、このブロックの質問が複数の年代、つまり１９歳から２５歳
                'までといったような場合で、このブロックの質問がその複数の年代を年レイヤーでまとめているものだ。
                '例:　１９歳から２５歳までの方は授業を受けています。
                FillingTags.Add(New FillingTag(Me, CStr(vcolAll.Item(1)), "AGENENDAI"))
            Else
                FillingTags.Add(New FillingTag(Me, CStr(vcolAll.Item(1)), "AGE"))
            End If
            blnAnswered = True
        ElseIf vcolAll.Count = 2 Then
            '年代１か年代２とは限らない。とりえる状態のうち、この２つのことは、年代１と２がこの２つに入っている
            '状況で、残りの一つは年代選択があって、その選択値が年代２とか、年代１とか、統合されていて、年レイヤー
            '内の１か０かで表現されている時で、ちょうどこれは、年代１だが、年代２だが迷っている状況を表している。
            Select Case vcolNeccessary.Count
                ' One block with two tags: an Is2Age block gets AGE1 and AGE2. Otherwise only one
                ' tag gets AGE: the second if it equals the block's special "age" tag name, else
                ' the first.
                Case 1
                    If vclsBlock.Is2Age = True Then

                        FillingTags.Add(New FillingTag(Me, CStr(vcolAll.Item(1)), "AGE1"))

                        FillingTags.Add(New FillingTag(Me, CStr(vcolAll.Item(2)), "AGE2"))
                    Else

                        vstrSpecialTagName = vclsBlock.GetSpecialTagName("age")
                        If vcolAll.Item(2) = vstrSpecialTagName Then
                            FillingTags.Add(New FillingTag(Me, CStr(vcolAll.Item(2)), "AGE"))
                        Else

                            FillingTags.Add(New FillingTag(Me, CStr(vcolAll.Item(1)), "AGE"))
                        End If
                    End If
                ' Two blocks: the tag from the second position gets AGE if the second block
                ' carries the special "age" marker, otherwise the first tag does.
                Case 2
                    'インテリジェントタグは、この選択タグそのものではなくて、ブロックにすべきであるが、
                    'というよりは、ブロックの中に入れるべきであるが、yyy as AGEはここでは選択タグであるが、
                    'それでいいのか。どちらを一緒にするか。このyyyは、ブロックの中でも使うのであるが、そのとき
                    'yyyと、
                    'Switchになってくれば、それは、やはり云々...
                    vclsSelectable = Blocks.Item(vcolNeccessary.Item(2))
                    If vclsSelectable.HasSpecial("age") Then

                        FillingTags.Add(New FillingTag(Me, CStr(vcolAll.Item(2)), "AGE"))
                    Else

                        FillingTags.Add(New FillingTag(Me, CStr(vcolAll.Item(1)), "AGE"))
                    End If
                ' Three or more blocks with two tags fall back to marking only the first tag.
                Case Else
                    FillingTags.Add(New FillingTag(Me, CStr(vcolAll.Item(1)), "AGE"))
            End Select
            blnAnswered = True
        ElseIf vcolAll.Count >= 3 Then
            ' With three or more tags, only the first is marked AGE and the rest get no entry.
            FillingTags.Add(New FillingTag(Me, CStr(vcolAll.Item(1)), "AGE"))
            blnAnswered = True
        Else
            ' No collected tags means not answered.
            blnAnswered = False
        End If
        DecideAgeTags = blnAnswered
    End Function
    Public Function DecideBirthDateTags() As Boolean
        '''''''''''''''''''ここはすでにengmaker形式になっている.
        Dim vvarBirthTypes As Object
        Dim vcol As Collection
        Dim vcolAll As New Collection
        Dim vcolCollected As New Collection
        Dim vcolResults As Collection
        Dim i As Integer
        Dim vblnSearchYearType As Boolean
        Dim vclsOneBlock As New clsHTMLItemBlock(Me)
        Dim vclsBuff As New clsHTMLItemBlock(Me)
        Dim vclsAftertheBlock As New clsHTMLItemBlock(Me)
        Dim j As Integer
        Dim strAllText As String = ""
        Dim blnIsRowBased As Boolean
        Dim strTagName As String
        Dim vintFirstIndex As Integer
        Dim vintLastIndex As Integer
        Dim vintIndex As Integer
        Dim vstrWarengoHint As String
        Dim vintDecidableBirth As Integer
        Dim vstrHints() As String
        Dim vlngCntNo As Integer
        Dim vblnFound As Boolean
        Dim intLbound As Integer
        Dim intUBound As Integer
        'Here the situations be decided...:

        vvarBirthTypes = New Object() {CShort(3), CShort(4), CShort(5), CShort(6)}
        For i = LBound(vvarBirthTypes, 1) To UBound(vvarBirthTypes, 1)
            vcolResults = resdecide(vvarBirthTypes(i))
            If Not vcolResults Is Nothing Then
                For vlngCntNo = 1 To vcolResults.Count
                    vcolAll.Add(vcolResults.Item(vlngCntNo))
                Next
            End If
        Next i

        Call SortCollection(vcolAll)

        ' An empty list after merging means none of the four slots matched.
        If vcolAll Is Nothing Then
            DecideBirthDateTags = False
            Exit Function
        ElseIf vcolAll.Count = 0 Then
            DecideBirthDateTags = False
            Exit Function
        End If

        Dim vSelectablesCollection As Collection
        vclsOneBlock = Blocks.Item(vcolAll.Item(1))
        vcolCollected = CollectTags(vcolAll, True)
        ' mblnSearchYearType chooses the year kind. That kind is used only in the two- and
        ' three-tag year fallbacks; a block passing Check19 overrides it with BIRTHYEAR34.
        vblnSearchYearType = mblnSearchYearType(vcolAll, vcolCollected)
        If vblnSearchYearType Then
            strTagName = "BIRTHYEAR_JAPAN"
        Else
            strTagName = "BIRTHYEAR"
        End If

        If vcolCollected.Count = 1 Then

            ' Single tag: every matched block containing that tag name adds an entry with the kind
            ' from CheckOneBirthTag. If no block contains it, nothing is added and the result
            ' keeps its default of False.
            For i = 1 To vcolAll.Count
                vclsOneBlock = Blocks.Item(vcolAll.Item(i))

                If vclsOneBlock.HasThisTagName(CStr(vcolCollected.Item(1))) Then
                    FillingTags.Add(vcolCollected.Item(1) & "=" & vclsOneBlock.CheckOneBirthTag())

                    resFill(4) = True
                    resFill(5) = True
                    resFill(6) = True
                    DecideBirthDateTags = True
                End If
            Next i
        ElseIf vcolCollected.Count = 2 Then
            ' Two tags: year/era markers (年, 西暦, 昭和, 平成) in the first block's text make the pair
            ' year+month; otherwise they become month+day.
            strAllText = vclsOneBlock.GetAllText
            If InstrMulti(strAllText, "年", "西暦", "昭和", "平成") > 0 Then
                'In the case that the year is in some era.
                'in this case, vcolAll.Count should be 1 and vcolSelectables.Count should be 2.
                If Blocks.Item(vcolAll.Item(1)).Check19 Then

                    FillingTags.Add(vcolCollected.Item(1) & "=BIRTHYEAR34")
                Else
                    FillingTags.Add(vcolCollected.Item(1) & "=" & strTagName)

                End If

                FillingTags.Add(vcolCollected.Item(2) & "=BIRTHMONTH")

            Else

                FillingTags.Add(vcolCollected.Item(1) & "=BIRTHMONTH")

                FillingTags.Add(vcolCollected.Item(2) & "=BIRTHDAY")
            End If
            DecideBirthDateTags = True

            resFill(4) = True
            resFill(5) = True
            resFill(6) = True
        ElseIf vcolCollected.Count = 3 Then

            ' Three tags: all matched blocks are concatenated into a fresh block, whose
            ' DecideBirthDate gives one suffix per tag position.
            If vcolAll.Count >= 1 Then

                For i = 1 To vcolAll.Count
                    vclsBuff = Blocks.Item(vcolAll.Item(i))
                    vclsAftertheBlock.CatBlock(vclsBuff)
                Next i
                vcol = vclsAftertheBlock.DecideBirthDate(vcolCollected)
            End If
            ' Position i of the result pairs with tag i, and a "-" skips that tag. Each other
            ' entry is appended as it stands, so it must carry its own "=". For example,
            ' ("=BIRTHYEAR","-","=BIRTHDAY") marks tags 1 and 3 only.
            If Not IsNothing(vcol) AndAlso vcol.Count > 0 Then
                For i = 1 To vcol.Count
                    If vcol.Item(i) = "-" Then
                    Else

                        FillingTags.Add(vcolCollected.Item(i) & vcol.Item(i))
                    End If

                Next i
            Else

                ' With no usable DecideBirthDate result, the three tags are taken in order as
                ' year, month and day.
                If Blocks.Item(vcolAll.Item(1)).Check19 Then


                    FillingTags.Add(vcolCollected.Item(1) & "=BIRTHYEAR34")
                Else

                    FillingTags.Add(vcolCollected.Item(1) & "=" & strTagName)

                End If
                'vcolCollected.Item(1) で誕生日が終わってしまっている→直しました
                FillingTags.Add(vcolCollected.Item(2) & "=BIRTHMONTH")

                FillingTags.Add(vcolCollected.Item(3) & "=BIRTHDAY")
            End If

            resFill(4) = True
            resFill(5) = True
            resFill(6) = True
            ' True is returned here even when every DecideBirthDate entry was "-" and nothing was
            ' added.
            DecideBirthDateTags = True
        ElseIf vcolCollected.Count >= 4 Then

            If vcolAll.Count >= 1 Then

                For i = 1 To vcolAll.Count
                    vclsBuff = Blocks.Item(vcolAll.Item(i))
                    vclsAftertheBlock.CatBlock(vclsBuff)

                Next i
                ' Four or more tags use the same concatenate-and-ask step as the three-tag case.
                vcol = vclsAftertheBlock.DecideBirthDate(vcolCollected)
            End If
            If Not IsNothing(vcol) AndAlso vcol.Count > 0 Then
                For i = 1 To vcol.Count
                    If vcol.Item(i) = "-" Then
                    Else

                        FillingTags.Add(vcolCollected.Item(i) & vcol.Item(i))
                    End If

                Next i
            Else

                ' The fallback uses only the last four tags. For example, with six tags t1..t6:
                ' t3=BIRTHYEARCNT21, t4=BIRTHYEARCNT22, t5=BIRTHMONTH, t6=BIRTHDAY, and t1 and t2
                ' get no entry.
                FillingTags.Add(vcolCollected.Item(vcolCollected.Count - 3) & "=BIRTHYEARCNT21")

                FillingTags.Add(vcolCollected.Item(vcolCollected.Count - 2) & "=BIRTHYEARCNT22")
                'vcolCollected.Item(1) で誕生日が終わってしまっている→直しました

                FillingTags.Add(vcolCollected.Item(vcolCollected.Count - 1) & "=BIRTHMONTH")

                FillingTags.Add(vcolCollected.Item(vcolCollected.Count) & "=BIRTHDAY")
            End If

            resFill(4) = True
            resFill(5) = True
            resFill(6) = True
            DecideBirthDateTags = True
        Else
            ' Reached only when no tags were collected.
            DecideBirthDateTags = False
        End If

    End Function
    Public Function DecideSexTags() As Boolean '0115
        Dim vclsSelectables As Collection
        Dim vclsCollectedTags As Collection
        Dim vcolNeccessary As Collection
        Dim vclsBlocks(1) As clsHTMLItemBlock
        Dim vstrAllText(1) As String
        Dim i As Integer

        Dim strTagName As String
        Dim blnAnswered As Boolean
        'Here the situations be decided...:

        vcolNeccessary = resdecide(8)
        If vcolNeccessary Is Nothing Then
            DecideSexTags = False
            Exit Function
        ElseIf vcolNeccessary.Count = 0 Then
            DecideSexTags = False
            Exit Function
        End If

        '順番を考えるということなどなしに、それを並べておく
        vclsCollectedTags = CollectTags(vcolNeccessary, True)
        'Blocks は男女別に用意されている。
        If vcolNeccessary.Count = 2 And vclsCollectedTags.Count = 2 Then
            ' Exactly two blocks and two tags suggests separate man/woman choices. Each block's
            ' text is tested for 男 (man) and 女 (woman), and a block counts only if it has one
            ' character and lacks the other.
            vclsBlocks(0) = Blocks.Item(vcolNeccessary.Item(1))
            vstrAllText(0) = vclsBlocks(0).GetAllText

            vclsBlocks(1) = Blocks.Item(vcolNeccessary.Item(2))
            vstrAllText(1) = vclsBlocks(1).GetAllText

            ' For example, texts "男性" then "女性" give tag1=SEX_MAN and tag2=SEX_WOMAN; the reversed
            ' texts swap the kinds. A block holding both characters falls through to the generic
            ' case.
            If InStr(vstrAllText(0), "男") > 0 And InStr(vstrAllText(0), "女") <= 0 Then
                If InStr(vstrAllText(1), "女") > 0 And InStr(vstrAllText(1), "男") <= 0 Then

                    FillingTags.Add(vclsCollectedTags.Item(1) & "=SEX_MAN")

                    FillingTags.Add(vclsCollectedTags.Item(2) & "=SEX_WOMAN")
                    DecideSexTags = True
                    Exit Function
                End If
            ElseIf InStr(vstrAllText(0), "女") > 0 And InStr(vstrAllText(0), "男") <= 0 Then
                If InStr(vstrAllText(1), "男") > 0 And InStr(vstrAllText(1), "女") <= 0 Then

                    FillingTags.Add(vclsCollectedTags.Item(1) & "=SEX_WOMAN")

                    FillingTags.Add(vclsCollectedTags.Item(2) & "=SEX_MAN")
                    DecideSexTags = True
                    Exit Function
                End If
            End If
        End If

        ' Generic case: only the first collected tag becomes a SEX FillingTag, and any others get
        ' no entry.
        If vclsCollectedTags.Count >= 1 Then

            FillingTags.Add(New FillingTag(Me, CStr(vclsCollectedTags.Item(1)), "SEX"))

            blnAnswered = True
        Else
            blnAnswered = False
        End If

        DecideSexTags = blnAnswered
    End Function
    Public Function DecideMarriageTags() As Boolean

        Dim vblnAnswered As Boolean
        Dim vcolNeccessary As Collection
        Dim vcolCollectedTags As Collection
        Dim vclsFillingTag As FillingTag
        Dim vstrTagName As String
        'Here the situations be decided...:
        vcolNeccessary = resdecide(17)
        If vcolNeccessary Is Nothing Then
            DecideMarriageTags = False
            Exit Function
        ElseIf vcolNeccessary.Count = 0 Then
            DecideMarriageTags = False
            Exit Function
        End If

        ' Only the first collected tag is used; the block order from resdecide decides which one
        ' that is.
        vcolCollectedTags = CollectTags(vcolNeccessary, True)

        If vcolCollectedTags.Count >= 1 Then
            vstrTagName = CStr(vcolCollectedTags.Item(1))
            vclsFillingTag = New FillingTag(Me, vstrTagName, "MARRIAGE")

            FillingTags.Add(vclsFillingTag)

            vblnAnswered = True
        Else
            vblnAnswered = False

        End If

        DecideMarriageTags = vblnAnswered

    End Function
    ''' <summary>
    ''' Like marriage: the first collected tag from resdecide slot 28 becomes a JOB FillingTag, and
    ''' no tag means False.
    ''' </summary>
    Public Function DecideJobTags() As Boolean
        'This procedure must be called only if the jobtag can be JOB.

        Dim vblnAnswered As Boolean
        Dim vcolNeccessary As Collection
        Dim vcolCollectedTags As Collection
        Dim vstrTagName As String 'now it only checks one name.
        'Here the situations be decided...:
        vcolNeccessary = resdecide(28)
        If vcolNeccessary Is Nothing Then
            DecideJobTags = False
            Exit Function
        ElseIf vcolNeccessary.Count = 0 Then
            DecideJobTags = False
            Exit Function
        End If
        '順番を考えるということなどなしに、それを並べておく
        vcolCollectedTags = CollectTags(vcolNeccessary, True)

        If vcolCollectedTags.Count >= 1 Then

            FillingTags.Add(New FillingTag(Me, CStr(vcolCollectedTags.Item(1)), "JOB"))

            vblnAnswered = True
        Else
            vblnAnswered = False

        End If

        DecideJobTags = vblnAnswered
    End Function

    ''' <summary>
    ''' Only the first collected tag becomes the ID entry, even if several blocks matched.
    ''' </summary>
    Private Function mblnDecideIDTags() As Boolean
        'ODJ-IDは一つのODJに1つ
        Dim vcolNeccessary As Collection
        Dim vstrTagName As String 'now it only checks one name.
        Dim intLbound As Integer
        Dim intUBound As Integer
        'Here the situations be decided...:
        vcolNeccessary = resdecide(18)
        If vcolNeccessary Is Nothing Then
            mblnDecideIDTags = False
            Exit Function
        ElseIf vcolNeccessary.Count = 0 Then
            mblnDecideIDTags = False
            Exit Function
        End If
        '順番を考えるということなどなしに、それを並べておく
        Dim vcolCollectedTags As Collection
        vcolCollectedTags = CollectTags(vcolNeccessary, True)
        If vcolCollectedTags.Count >= 1 Then
            FillingTags.Add(New FillingTag(Me, CStr(vcolCollectedTags.Item(1)), "ID"))
            mblnDecideIDTags = True
        Else
            mblnDecideIDTags = False
        End If
    End Function
    ''' <summary>
    ''' Unlike the other single-field categories, every collected tag is marked PASSWORD, so a
    ''' password field and its confirmation both get filled.
    ''' </summary>
    Private Function mblnDecidePasswordTags() As Boolean
        Dim i As Integer
        Dim vcolNeccessary As Collection
        Dim vcolCollectedTags As Collection
        Dim vstrTagName As String 'now it only checks one name.
        'Here the situations be decided...:
        vcolNeccessary = resdecide(19)
        If vcolNeccessary Is Nothing Then
            mblnDecidePasswordTags = False
            Exit Function
        ElseIf vcolNeccessary.Count = 0 Then
            mblnDecidePasswordTags = False
            Exit Function
        End If

        '順番を考えるということなどなしに、それを並べておく
        vcolCollectedTags = CollectTags(vcolNeccessary, True)

        ' No collected tags adds nothing and reports not answered.
        If vcolCollectedTags.Count >= 1 Then

            For i = 1 To vcolCollectedTags.Count

                FillingTags.Add(New FillingTag(Me, CStr(vcolCollectedTags.Item(i)), "PASSWORD"))
            Next i
            mblnDecidePasswordTags = True
        Else
            mblnDecidePasswordTags = False

        End If

    End Function

End Class
