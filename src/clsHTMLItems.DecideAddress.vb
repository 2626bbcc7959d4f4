' Assigns field types to the item blocks of a parsed HTML form, then turns those assignments into
' filling-tag entries for the zip, prefecture and city fields. Decide fills resdecide, indexed by
' type code, with the 1-based block indices chosen for each type. Each choice also adds the type
' to the blocks' DecidedTypes and updates a running average block position, which later choices
' use to pick between separate runs of candidates. Complement then lets undecided tagged blocks
' take types they share with a neighbouring block. DecideFillingTags sorts the chosen indices and
' calls the per-type tag deciders in a fixed order; the zip, prefecture and city deciders append
' to FillingTags, and city handling reuses tags that zip and prefecture marked ZIPOPT.
Partial Friend Class clsHTMLItems


    ''' <summary>
    ''' Gives each undecided tagged block the types that AndBlocks reports in common with its
    ''' nearest preceding neighbour, or failing that its following one, and records the block in
    ''' resdecide under each such type; values below 1 from AndBlocks are ignored.
    ''' </summary>
    Public Sub ComplementSub()
        Dim ans, s, e, i, j, k, ii As Integer
        Dim itmblk As clsHTMLItemBlock
        Dim col1 As SortedList
        Dim itmblk1 As clsHTMLItemBlock

        For s = 1 To Blocks.Count
            If Blocks(s).DecidedTypes.Count > 0 Then
                Exit For
            End If
        Next
        ' The loop runs from one block before the first decided block to one after the last.
        ' Example: with 10 blocks and decided blocks only in 4..7, it covers 3..8; if block 1 is
        ' decided it starts at 2, and if block 10 is decided it ends at 9. With no decided block,
        ' s ends at Count+1 and e at 0, so the range is empty whenever there is more than one
        ' block.
        If s = 1 Then
            ans = 2
        Else
            ans = s - 1
        End If

        For e = Blocks.Count To 1 Step -1
            If Blocks(e).DecidedTypes.Count > 0 Then
                Exit For
            End If
        Next

        If e = Blocks.Count Then
            j = Blocks.Count - 1
        Else
            j = e + 1
        End If
        'AND条件
        For i = ans To j
            itmblk = Blocks(i)
            '空白ブロックだったら補完
            If itmblk.DecidedTypes.Count = 0 AndAlso i >= 2 Then

                If itmblk.HasTag Then


                    '同一ページ前方ブロックがあったらマージ
                    itmblk1 = Blocks(i - 1)
                    ' A hint block directly before is stepped over, but only one; two hint blocks
                    ' in a row leave a hint block as the neighbour.
                    If 1 <= i - 2 AndAlso itmblk1.IsHintBlock Then
                        itmblk1 = Blocks(i - 2)
                    End If
                    col1 = itmblk.AndBlocks(itmblk1)

                    For k = 0 To col1.Count - 1
                        ii = col1.GetByIndex(k)
                        If ii >= 1 Then
                            itmblk.DecidedTypes.Add(ii)
                            ' resdecide(ii) must already hold a collection here; i is appended at
                            ' its end, so the indices can fall out of order, and DecideFillingTags
                            ' passes each collection to SortCollection before use.
                            resdecide(ii).Add(i)
                        End If
                    Next

                End If


            End If


            ' Runs only if the backward merge added nothing, so the following neighbour is a
            ' fallback; the last block has no follower and is excluded.
            If itmblk.DecidedTypes.Count = 0 AndAlso i < Blocks.Count Then

                '同一ページ後方ブロックがあったらマージ
                If itmblk.HasTag Then



                    itmblk1 = Blocks(i + 1)
                    If i + 2 <= Blocks.Count AndAlso itmblk1.IsHintBlock Then
                        itmblk1 = Blocks(i + 2)
                    End If
                    col1 = itmblk.AndBlocks(itmblk1)

                    For k = 0 To col1.Count - 1
                        ii = col1.GetByIndex(k)
                        If ii >= 1 Then
                            itmblk.DecidedTypes.Add(ii)
                            resdecide(ii).Add(i)
                        End If
                    Next

                End If

            End If


        Next
    End Sub

    ''' <summary>
    ''' A second pass lets blocks filled in the first serve as neighbours, including a block whose
    ''' following neighbour was only decided later in the first pass, and blocks just outside a
    ''' range the first pass widened.
    ''' </summary>
    Public Sub Complement()
        ComplementSub()
        ComplementSub()
    End Sub


    ''' <summary>
    ''' Points the block after each hint block back to that hint block through HintBlock; the last
    ''' block is never checked because it has no follower, and any exception is swallowed.
    ''' </summary>
    Private Sub msubSetHintBlock()
        Dim i As Integer
        Dim selblk As clsHTMLItemBlock
        Dim hntblk As clsHTMLItemBlock

        Try
            For i = 1 To Blocks.Count - 1
                selblk = Blocks(i)
                If selblk.IsHintBlock Then
                    hntblk = Blocks(i + 1)
                    hntblk.HintBlock = selblk

                End If
            Next
        Catch e1 As Exception

        End Try
    End Sub
    Public Sub Decide()
        Dim i As Integer
        Dim typ As Long

        ' Type codes in the order they are decided. Order matters: mcolDecideSub2 only considers
        ' blocks without a type (bar the name and phone exceptions), and every recorded choice
        ' shifts aveDecidedBlocks, which later selections use. Slots 0 and 25 are never assigned
        ' and hold 0, and the loops below visit them too.
        Dim typs(25) As Integer

        ' Clears the running position average and every per-type result before deciding.
        cntDecidedBlocks = 0
        sumDecidedBlocks = 0
        aveDecidedBlocks = 0
        For i = 1 To 28
            resdecide(i) = Nothing
        Next

        i = 1 : typs(i) = 8 '性別
        i = i + 1 : typs(i) = 28 '仕事
        i = i + 1 : typs(i) = 17 '結婚
        i = i + 1 : typs(i) = 9 : '郵便番号
        i = i + 1 : typs(i) = 10 : '都道府県
        i = i + 1 : typs(i) = 12 : '住所
        i = i + 1 : typs(i) = 11 : '市区郡
        i = i + 1 : typs(i) = 13 : '固定電話
        i = i + 1 : typs(i) = 14 : 'FAX
        i = i + 1 : typs(i) = 24 '携帯電話
        i = i + 1 : typs(i) = 3 '誕生日
        i = i + 1 : typs(i) = 7 '年齢
        i = i + 1 : typs(i) = 15 'Eメールアドレス
        i = i + 1 : typs(i) = 25 'Eメールアドレス
        i = i + 1 : typs(i) = 16 'handlename
        i = i + 1 : typs(i) = 18 'ID
        i = i + 1 : typs(i) = 19 'パスワード
        i = i + 1 : typs(i) = 20 'confirm
        i = i + 1 : typs(i) = 21 'questionnaire
        i = i + 1 : typs(i) = 22 'memorable
        i = i + 1 : typs(i) = 23
        i = i + 1 : typs(i) = 26 'pin code
        i = i + 1 : typs(i) = 2 : '名前(カナ)
        i = i + 1 : typs(i) = 1 : '名前(漢字)
        i = i + 1


        ' Prefecture is decided first by DecidePref; specialpref records whether it found blocks,
        ' and DecidePrefTags later uses it to choose between PREFSEL and PREF/ZIPOPT labels.
        resdecide(10) = DecidePref()
        If resdecide(10) Is Nothing Then
            specialpref = False
        Else
            specialpref = True
        End If

        'specialpref=false -> yesが選択肢　
        'specialpref=true -> 47であるとは限らない


        For i = LBound(typs) To UBound(typs)
            ' First pass, using DecideSub1; a type already filled, such as prefecture, is left as
            ' it is.
            typ = typs(i)
            If resdecide(typ) Is Nothing Then
                resdecide(typ) = DecideSub1(typ)
            End If
        Next
        ' The second pass uses keyword scores only and the third adds the name check; type 26 gets
        ' neither, and each pass fills only types still Nothing.
        For i = LBound(typs) To UBound(typs)
            typ = typs(i)
            Select Case typ
                Case 26
                Case Else
                    If resdecide(typ) Is Nothing Then
                        resdecide(typ) = mcolDecideSub2(typ, False)
                    End If
            End Select
        Next

        For i = LBound(typs) To UBound(typs)
            typ = typs(i)
            Select Case typ
                Case 26
                Case Else
                    If resdecide(typ) Is Nothing Then
                        resdecide(typ) = mcolDecideSub2(typ, True)
                    End If
            End Select
        Next

    End Sub
    ''' <summary>
    ''' Scores blocks with GetCheckAnd, considering only those whose special value is empty or
    ''' "pref". A score of 2 or more is strong: if any block is strong, only strong blocks are kept,
    ''' otherwise those scoring 1. A single candidate, or several forming one run, is recorded as
    ''' is; several runs are narrowed by mcolSelectBlocks. Unlike mcolDecideSub2, blocks already
    ''' carrying a type are not skipped. Returns Nothing when no block qualifies.
    ''' </summary>
    Private Function DecideSub1(ByVal typ As Integer) As Collection

        Dim colss, colDecidedBlocks As Collection
        Dim itmBlk As clsHTMLItemBlock
        Dim cntBlock As Integer
        Dim i As Integer
        Dim specialvalue As String
        Dim ans As Object

        colss = New Collection
        colDecidedBlocks = New Collection

        cntBlock = Blocks.Count

        For i = 1 To cntBlock
            itmBlk = Blocks(i)
            specialvalue = itmBlk.GetSpecialValue()

            Select Case specialvalue

                Case "age"

                Case "", "pref"
                    ans = itmBlk.GetCheckAnd(typ)
                    If ans >= 2 Then
                        colDecidedBlocks.Add(i)

                    End If
                    If ans >= 1 Then
                        colss.Add(i)
                    End If

                Case Else


            End Select


        Next

        If colDecidedBlocks.Count > 0 Then colss = colDecidedBlocks


        If colss.Count = 0 Then
            Return Nothing
        ElseIf colss.Count = 1 Then
            AddDecidedCollection(colss, typ)
            Return colss
        Else
            Dim cnt As Integer
            cnt = mintGetCntContBlocks(colss)


            If cnt <> 1 Then
                colss = mcolSelectBlocks(colss, typ)
            End If

            ' If the selection yields Nothing, nothing is recorded and the function ends returning
            ' Nothing.
            If Not colss Is Nothing Then
                AddDecidedCollection(colss, typ)
                Return colss
            End If
        End If

    End Function
    ''' <summary>
    ''' Sorts tagged candidate blocks into three tiers by keyword score: 3 or more, exactly 2, and
    ''' 1. When vblnUseName is set, a block scoring below 1 joins the last tier if GetCheckName is
    ''' positive. Only the highest non-empty tier is kept, then resolved as in DecideSub1.
    ''' </summary>
    Private Function mcolDecideSub2(ByVal typ As Integer, ByVal vblnUseName As Boolean) As Collection

        Dim colss, colDecidedBlocks, colKeywordBlocks As Collection
        Dim itmBlk As clsHTMLItemBlock
        Dim cntBlock As Integer
        Dim i As Integer
        Dim v, ans As Object
        Dim blnOKer As Boolean

        colss = New Collection
        colDecidedBlocks = New Collection
        colKeywordBlocks = New Collection

        cntBlock = Blocks.Count
        For i = 1 To cntBlock
            itmBlk = Blocks(i)

            If itmBlk.HasTag = False Then
                GoTo skipnext
            End If

            ' A block is eligible when it has no type yet, or exactly one type in three cases: a
            ' kana-name block (2) may also become a full name (1), and a landline block (13) may
            ' become mobile (24) or the reverse, when the existing type's own GetCheckAnd score is
            ' 0 or below.
            blnOKer = False
            If itmBlk.DecidedTypes.Count = 0 Then
                blnOKer = True
            End If
            If itmBlk.DecidedTypes.Count = 1 Then
                If typ = 1 Then
                    If itmBlk.DecidedTypes(1) = 2 Then
                        blnOKer = True

                    End If
                End If

                If typ = 24 Then
                    If itmBlk.DecidedTypes(1) = 13 AndAlso itmBlk.GetCheckAnd(13) <= 0 Then
                        blnOKer = True
                    End If
                End If

                If typ = 13 Then
                    If itmBlk.DecidedTypes(1) = 24 AndAlso itmBlk.GetCheckAnd(24) <= 0 Then
                        blnOKer = True
                    End If
                End If


            End If

            If blnOKer Then

                ans = itmBlk.GetCheckKeyword(typ)
                If ans >= 3 Then
                    colKeywordBlocks.Add(i)
                ElseIf ans >= 2 Then
                    colDecidedBlocks.Add(i)
                ElseIf ans = 1 Then
                    colss.Add(i)

                ElseIf vblnUseName Then

                    v = itmBlk.GetCheckName(typ)
                    If v > 0 Then
                        colss.Add(i)

                    End If
                End If

            End If


skipnext:
        Next

        If colKeywordBlocks.Count > 0 Then
            colss = colKeywordBlocks
        ElseIf colDecidedBlocks.Count > 0 Then
            colss = colDecidedBlocks
        End If

        If colss.Count = 0 Then
            Return Nothing
        ElseIf colss.Count = 1 Then
            AddDecidedCollection(colss, typ)
            Return colss
        Else
            Dim cnt As Integer
            cnt = mintGetCntContBlocks(colss)


            If cnt <> 1 Then
                colss = mcolSelectBlocks(colss, typ)
            End If

            If Not colss Is Nothing Then
                AddDecidedCollection(colss, typ)
                Return colss
            End If
        End If


    End Function
    ''' <summary>
    ''' Adds typ to each listed block and keeps a sum and count of every recorded index across all
    ''' types, whose mean is aveDecidedBlocks. Example: recording blocks 3 and 5, then block 10,
    ''' gives 18 over 3, so 6. On Error Resume Next lets the loop continue past a failing item.
    ''' </summary>
    Private Sub AddDecidedCollection(ByRef col As Collection, ByVal typ As Object)

        Dim i As Integer
        Dim idxs As Object


        On Error Resume Next
        For i = 1 To col.Count
            idxs = col.Item(i)
            sumDecidedBlocks = sumDecidedBlocks + idxs
            cntDecidedBlocks = cntDecidedBlocks + 1
            Blocks(idxs).DecidedTypes.Add(typ)

        Next

        If cntDecidedBlocks = 0 Then
            aveDecidedBlocks = 0
        Else
            aveDecidedBlocks = sumDecidedBlocks / cntDecidedBlocks
        End If

    End Sub
    ''' <summary>
    ''' Two indices belong to one run when they are adjacent or every block strictly between them is
    ''' a hint block; e.g. 4 and 6 are continuous only if block 5 is a hint. If vintBlock2 is not
    ''' above vintBlock1, the loop does not run and the result is True.
    ''' </summary>
    Private Function mblnIsContinuosBlock(ByVal vintBlock1 As Integer, ByVal vintBlock2 As Integer) As Boolean

        Dim i As Integer
        Dim itmBlk As clsHTMLItemBlock
        Dim blnAns As Boolean

        If vintBlock1 + 1 = vintBlock2 Then Return True


        blnAns = True
        For i = vintBlock1 + 1 To vintBlock2 - 1
            itmBlk = Blocks(i)
            blnAns = blnAns And itmBlk.IsHintBlock
        Next

        Return blnAns


    End Function
    ''' <summary>
    ''' Counts runs as 1 plus the number of consecutive pairs, in collection order, that are not
    ''' continuous, so it expects ascending indices, which is how DecideSub1 and mcolDecideSub2
    ''' build their collections. Example: [3,4,6,9], with 5 a hint block and 7 not, gives 2 runs.
    ''' </summary>
    Private Function mintGetCntContBlocks(ByRef col As Collection) As Integer

        '連続したブロックの数を求める関数


        On Error Resume Next
        Dim i, b1, b2, ans As Integer


        ans = 1
        If col.Count = 1 Then Return ans
        For i = 1 To col.Count - 1
            b1 = col(i)
            b2 = col(i + 1)
            If Not mblnIsContinuosBlock(b1, b2) Then
                ans = ans + 1
            End If
        Next
        Return ans

    End Function
    ''' <summary>
    ''' Splits the ascending candidates into runs and returns one run expanded to every index from
    ''' its start to its end, hint blocks in between included. Email types 15 and 25 keep all
    ''' candidates, and a single candidate gives Nothing.
    ''' </summary>
    Private Function mcolSelectBlocks(ByRef col As Collection, ByVal typ As Integer) As Collection

        ' "indxes" indexes of selecting expanded blocks 

        Dim i, ans, n As Integer
        Dim startindxes(), endindxes(), vs() As Integer

        Dim colel As Collection

        On Error Resume Next
        If col.Count = 1 Then Return Nothing
        Select Case typ
            Case 15, 25
                Return col
        End Select


        n = mintGetCntContBlocks(col)

        ReDim startindxes(n)
        ReDim endindxes(n)
        ReDim vs(n)

        startindxes(1) = col(1)
        endindxes(n) = col(col.Count)

        ans = 1
        ' A break between entries i and i+1 closes the current run at col(i) and opens the next at
        ' col(i+1); e.g. [2,3,8,9] gives runs 2..3 and 8..9.
        For i = 1 To col.Count - 1
            If mblnIsContinuosBlock(col(i), col(i + 1)) = False Then
                endindxes(ans) = col(i)
                ans = ans + 1
                startindxes(ans) = col(i + 1)
            End If

        Next


        ' With exactly two runs, the full name (1) takes the first run and the kana name (2) the
        ' second; other types fall through.
        If n = 2 AndAlso endindxes(1) - startindxes(2) <= 2 Then
            If typ = 1 Then
                colel = New Collection
                For i = startindxes(1) To endindxes(1)
                    colel.Add(i)
                Next

                Return colel
            End If

            If typ = 2 Then
                colel = New Collection
                For i = startindxes(2) To endindxes(2)
                    colel.Add(i)
                Next

                Return colel
            End If

        End If

        ' Otherwise the run whose integer-divided midpoint lies nearest the average position of
        ' already decided blocks wins, with ties going to the earlier run. Example: runs 2..4
        ' (midpoint 3) and 12..14 (midpoint 13) with average 10 give distances 7 and 3, so 12..14
        ' is returned.
        If aveDecidedBlocks Then
            For i = 1 To n
                vs(i) = Math.Abs(((startindxes(i) + endindxes(i)) \ 2) - aveDecidedBlocks)

            Next

            ans = 1
            For i = 2 To n
                If vs(i) < vs(ans) Then ans = i
            Next

            colel = New Collection
            For i = startindxes(ans) To endindxes(ans)
                colel.Add(i)
            Next

            Return colel
        End If

        ' With an average of 0, as when nothing is decided yet, the first run is taken.
        colel = New Collection
        For i = startindxes(1) To endindxes(1)
            colel.Add(i)
        Next

        Return colel

    End Function


    ''' <summary>
    ''' Clears resFill for every type and sorts each chosen collection, then runs the per-type
    ''' deciders. Landline/mobile and the two email types first go through mblnSolveConflict. Zip
    ''' and prefecture run before the city decider, which collects the tags they marked ZIPOPT;
    ''' DecideCityTags may also set resFill(12).
    ''' </summary>
    Public Sub DecideFillingTags()
        Dim typ As Integer
        Dim a As Boolean

        For typ = 1 To 28
            resFill(typ) = False
            If Not resdecide(typ) Is Nothing Then
                SortCollection(resdecide(typ))
            End If
        Next


        resFill(28) = DecideJobTags() '職業

        resFill(18) = mblnDecideIDTags()

        resFill(19) = mblnDecidePasswordTags() 'パスワード

        resFill(7) = DecideAgeTags() '年齢

        resFill(3) = DecideBirthDateTags() '誕生日

        resFill(8) = DecideSexTags() '性別

        resFill(17) = DecideMarriageTags() '結婚

        a = mblnSolveConflict(13, 24, False)

        resFill(24) = DecideMobileTelTags() '携帯番号

        resFill(13) = DecideTelTags() '電話番号

        resFill(14) = DecideFaxTags() 'FAX番号

        resFill(9) = DecideZipTags()        '郵便番号

        resFill(10) = DecidePrefTags()    '都道府県

        resFill(11) = DecideCityTags()        '住所

        a = mblnSolveConflict(15, 25, True)
        resFill(25) = DecideEmailTags(True)           '付加Eメールアドレス

        resFill(15) = DecideEmailTags(False)           'Eメールアドレス

        resFill(16) = DecideHandleNameTags() 'ハンドルネーム


        resFill(2) = DecideNameKanaTags() '名前(カナ)

        resFill(1) = DecideFullNameTags() '名前(漢字)


    End Sub

    ''' <summary>
    ''' Labels the tags of the zip blocks by their count. One tag becomes ZIP, ZIPNOHAIFUN, or the
    ''' combined ZIP+PREF+ADDRESS1+ADDRESS2+ADDRESS3; two or more become ZIP1/ZIP2 when Is2Zip
    ''' confirms a split zip, otherwise ZIP, and the rest become ZIPOPT. optionalziptag ends as the
    ''' number of ZIPOPT tags. With no zip blocks the function returns Nothing, which reads as
    ''' False.
    ''' </summary>
    Public Function DecideZipTags() As Boolean

        Dim firstline, zipcols, colBlocks As Collection
        Dim i As Integer

        Dim itmblk, itmblk1 As clsHTMLItemBlock
        Dim blnAns, blnIs2Zip As Boolean


        itmblk = New clsHTMLItemBlock(Me)
        itmblk1 = New clsHTMLItemBlock(Me)

        optionalziptag = 0

        colBlocks = resdecide(9)
        If colBlocks Is Nothing Then Return Nothing
        If colBlocks.Count = 0 Then Return Nothing


        zipcols = CollectTags(colBlocks, False)

        If zipcols.Count = 1 Then


            firstline = resdecide(11)
            If firstline Is Nothing Then
                firstline = resdecide(12)

            End If


            itmblk = Blocks(colBlocks(1))

            ' The combined field is considered only when neither city (11) nor address (12) blocks
            ' were decided; otherwise blnIs2Zip stays False.
            If firstline Is Nothing Then
                blnIs2Zip = Blocks(colBlocks(1)).IsZipAndCity
            ElseIf firstline.Count = 0 Then
                blnIs2Zip = Blocks(colBlocks(1)).IsZipAndCity
            End If

            If blnIs2Zip Then
                FillingTags.Add(zipcols(1) & "=ZIP+PREF+ADDRESS1+ADDRESS2+ADDRESS3")
            Else
                If itmblk.IsZipNoHaifun() Then

                    FillingTags.Add(zipcols(1) & "=ZIPNOHAIFUN")

                Else
                    FillingTags.Add(zipcols(1) & "=ZIP")
                End If
            End If

            blnAns = True
        ElseIf zipcols.Count = 2 Then

            blnAns = False

            ' For two tags over two blocks, both blocks' tokens go into the scratch block itmblk1
            ' so Is2Zip judges them together. With three or more blocks no test is made and the
            ' tags become ZIP and ZIPOPT.
            If colBlocks.Count = 1 Then
                blnAns = Blocks(colBlocks(1)).Is2Zip()
            ElseIf colBlocks.Count = 2 Then

                itmblk = Blocks(colBlocks(1))
                itmblk.CopyTokensTo(itmblk1)
                itmblk = Blocks(colBlocks(2))
                itmblk.CopyTokensTo(itmblk1)
                blnAns = itmblk1.Is2Zip()

            End If

            If blnAns Then
                FillingTags.Add(zipcols(1) & "=ZIP1")
                FillingTags.Add(zipcols(2) & "=ZIP2")

            Else
                FillingTags.Add(zipcols(1) & "=ZIP")
                FillingTags.Add(zipcols(2) & "=ZIPOPT")
                optionalziptag = 1
            End If
            blnAns = True
        ElseIf zipcols.Count >= 3 Then

            blnAns = False
            ' Only the first zip block is tested. Example: four tags with Is2Zip true give ZIP1,
            ' ZIP2 and two ZIPOPT, so optionalziptag is 2; if false, ZIP and three ZIPOPT, so it
            ' is 3.
            blnAns = Blocks(colBlocks(1)).Is2Zip()
            If blnAns Then

                FillingTags.Add(zipcols(1) & "=ZIP1")
                FillingTags.Add(zipcols(2) & "=ZIP2")

                For i = 3 To zipcols.Count
                    FillingTags.Add(zipcols(i) & "=ZIPOPT")
                Next
                optionalziptag = zipcols.Count - 2
            Else
                FillingTags.Add(zipcols(1) & "=ZIP")
                For i = 2 To zipcols.Count

                    FillingTags.Add(zipcols(i) & "=ZIPOPT")

                Next
                optionalziptag = zipcols.Count - 1

            End If
            blnAns = True
        Else
            blnAns = False
        End If

        Return blnAns

    End Function
    ''' <summary>
    ''' One prefecture tag becomes PREF. With several, when specialpref is set, tags that are keys
    ''' of HTMLSelect become PREFSEL, and if none are, every tag does. Otherwise the first is PREF
    ''' and the rest ZIPOPT, which DecideCityTags can reuse.
    ''' </summary>
    Public Function DecidePrefTags() As Boolean

        Dim pft, pfCols As Collection
        Dim i As Integer

        Dim blnAns As Boolean

        pft = resdecide(10)
        If pft Is Nothing Then Return Nothing
        If pft.Count = 0 Then Return Nothing

        pfCols = CollectTags(pft, True)


        If pfCols.Count = 1 Then
            FillingTags.Add(New FillingTag(Me, pfCols(1), "PREF"))
            blnAns = True
        ElseIf pfCols.Count >= 2 Then
            If specialpref Then
                Dim cnt As Integer = 0
                For i = 1 To pfCols.Count
                    If HTMLSelect.ContainsKey(pfCols(i)) Then
                        ' cnt serves only as a found flag; assigning True makes it nonzero.
                        cnt = True
                        FillingTags.Add(New FillingTag(Me, pfCols(i), "PREFSEL"))
                    End If
                Next

                If cnt = 0 Then
                    For i = 1 To pfCols.Count
                        FillingTags.Add(New FillingTag(Me, pfCols(i), "PREFSEL"))

                    Next

                End If
            Else
                FillingTags.Add(New FillingTag(Me, pfCols(1), "PREF"))
                For i = 2 To pfCols.Count
                    FillingTags.Add(New FillingTag(Me, pfCols(i), "ZIPOPT"))

                Next
            End If
            blnAns = True

        Else
            blnAns = False

        End If
        Return blnAns

    End Function


    ''' <summary>
    ''' Takes the address blocks (12) after RemoveTypes has been given the city blocks (11), and
    ''' labels only the last of their tags ADDRESS4. Returns False, through Nothing, when no address
    ''' blocks were decided.
    ''' </summary>
    Public Function DecideApartTags() As Boolean

        Dim firstLines, addLines, lineCols As Collection

        Dim blnAns As Boolean

        firstLines = resdecide(12)
        If firstLines Is Nothing Then Return Nothing
        If firstLines.Count = 0 Then Return Nothing
        addLines = resdecide(11)

        RemoveTypes(firstLines, addLines)

        lineCols = CollectTags(firstLines, False)

        If lineCols.Count >= 1 Then

            FillingTags.Add(lineCols(lineCols.Count) & "=ADDRESS4")
            blnAns = True

        Else
            blnAns = False
        End If
        Return blnAns

    End Function


    ''' <summary>
    ''' Picks the blocks for the city line: city blocks (11) when they yield tags, otherwise address
    ''' blocks (12). blak is True when no city blocks were decided, or when RemoveTypes leaves none
    ''' of the address blocks. It stays False when city blocks give no tags and address blocks are
    ''' used instead. When address blocks remain, DecideApartTags labels them and sets resFill(12).
    ''' </summary>
    Public Function DecideCityTags() As Boolean

        Dim cols, colss As Collection

        Dim firstLineCity As Collection
        Dim blak As Boolean

        Dim blrt, b As Boolean
        Dim otherapart() As String


        ReDim otherapart(4)

        blak = False
        firstLineCity = resdecide(11) '市区郡
        If firstLineCity Is Nothing OrElse firstLineCity.Count = 0 Then
            firstLineCity = resdecide(12) 'その他住所 区郡
            blak = True
        Else
            cols = CollectTags(firstLineCity, False) '市区郡のタグ

            If cols.Count = 0 Then
                firstLineCity = resdecide(12)
            Else
                colss = resdecide(12)
                If Not colss Is Nothing AndAlso colss.Count >= 1 Then '他の番地項目が区郡を含む場合
                    RemoveTypes(colss, firstLineCity)
                    If colss.Count >= 1 Then
                        b = DecideApartTags()
                        resFill(12) = b
                    Else
                        blak = True
                    End If

                End If
            End If
        End If


        ' When the chosen blocks give no tags, the tags marked ZIPOPT are used as the city line.
        If firstLineCity Is Nothing Then
            cols = SeparateFillingTags("=ZIPOPT")
        ElseIf firstLineCity.Count = 0 Then
            cols = SeparateFillingTags("=ZIPOPT")
        Else
            cols = CollectTags(firstLineCity, False) ''市区郡が2行の場合は考えられていない
            If cols.Count = 0 Then
                cols = SeparateFillingTags("=ZIPOPT")
            End If
        End If


        blrt = DecideCityTagsSub(firstLineCity, cols, blak)

        ' A second DecideCityTagsSub call handles any ZIPOPT tags returned after the first; the
        ' result is True if either call succeeded.
        cols = SeparateFillingTags("=ZIPOPT")
        If cols.Count Then
            blrt = blrt Or DecideCityTagsSub(firstLineCity, cols, blak)
        End If

        Return blrt

    End Function

End Class
