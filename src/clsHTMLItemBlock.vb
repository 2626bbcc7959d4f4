Friend Class clsHTMLItemBlock
    '---------------------------------------------------------------
    '   Class:  clsHTMLItemBlock
    '
    ' Descrip:  1つの質問ブロックの情報を保持するクラス。
    '           ブロック内のtoken,解析(後)結果,分割(後)を
    '           1ブロックとし、質問フォーム解析の情報を保持
    '---------------------------------------------------------------
    '--------------------------------------------
    '   hint block(親ブロック)がtakeされた時を考慮
    Private mobjHintBlock As clsHTMLItemBlock    ' HINTブロック
    ''' <summary>
    ''' Declared with upper bound 28, so indices 0 to 28 exist; every loop uses 1 to 28 and index 0
    ''' is never read. Name scores are summed over all tags of the block in prvCheckNameAndKeyword,
    ''' so two tags matching the same type add up.
    ''' </summary>
    Private resNameCheck(28) As Short   'nameによる推測スコア
    ''' <summary>
    ''' Keyword scores come from text tokens and from tag labels or option text. Each new hit is
    ''' combined with the running value through prvMax rather than summed. msubTakeHint can raise
    ''' these values from the hint block.
    ''' </summary>
    Private resKeywordCheck(28) As Short   'キーワードによる推測スコア
    ''' <summary>
    ''' Filled by prvCheckAntiKeyword. A nonzero entry makes GetCheckKeyword and GetCheckName return
    ''' 0 for that type, and it keeps the type out of resCheckAnd and AndBlocks.
    ''' </summary>
    Private resAntiKeywordCheck(28) As Short    'Not条件による推測スコア
    ''' <summary>
    ''' Rebuilt by prvCheckAnd. It holds the keyword score only for types that have both a name hit
    ''' and a keyword hit and no anti-keyword; every other entry is 0.
    ''' </summary>
    Private resCheckAnd(28) As Short 'nameとキーワードによる推測スコア
    Private resAroundCheck(28) As Short '兄弟ブロックを考慮した推測スコア

    '--------------------------------------------
    '   最後に検出されたタイプ,IsMultipleで２つ以
    Public HasText As Boolean
    ''' <summary>
    ''' HasText and HasTag are raised by AddToken as tokens arrive. Only the constructor and Adjust2
    ''' set them back to False, and Adjust2 then recounts them from the tokens it scans.
    ''' </summary>
    Public HasTag As Boolean
    Public MainType As String = ""
    Public SubType As String = ""

    ''' <summary>
    ''' Created empty at construction. AndBlocks reads another block's DecidedTypes as a list of
    ''' integer type indices and casts each entry to one.
    ''' </summary>
    Public DecidedTypes As Collection


    '---------------------------------------------------------------
    '   Member:     Parent
    '   Parameter:  clsHTMLItems 共通データ(parent)
    '               -テンプレート読込データ
    '               -ブロックに含まれるタグ情報
    '--------------------------------------------

    Public Parent                   As clsHTMLItems
    ''' <summary>
    ''' One-based Collection of token strings in document order. All splitting and scanning in this
    ''' class works on positions in this collection.
    ''' </summary>
    Public colToken                 As Collection       'データ
    ''' <summary>
    ''' Holds one inner Collection of type indices per token, at the same position as in colToken.
    ''' It is replaced on every prvCheckNameAndKeyword call, and Adjust2 reads it by token position.
    ''' </summary>
    Public colDecidedTypes          As Collection       ' 要素に対する判定結果
    ''' <summary>
    ''' When this flag is set on either block, Adjust returns at once and leaves the boundary
    ''' between the two blocks as it is.
    ''' </summary>
    Public AbsoluteSeparater        As Boolean          ' Divide2()で生成されたかどうか(仮)

    ''' <summary>
    ''' The getter returns the stored block. The setter stores the block and then calls
    ''' msubTakeHint, so assigning a hint changes this block's keyword and AND scores immediately.
    ''' </summary>
    Public Property HintBlock() As clsHTMLItemBlock
        Get
            HintBlock = mobjHintBlock
        End Get
        Set(ByVal Value As clsHTMLItemBlock)
            mobjHintBlock = Value
            ' msubTakeHint exits when the value is Nothing, so clearing the hint leaves the
            ' current scores as they are.
            msubTakeHint()
        End Set
    End Property
    ''' <summary>
    ''' Runs from New after Parent is assigned. It gives the block an empty token list and an empty
    ''' DecidedTypes, and starts with no text and no tags.
    ''' </summary>
    Private Sub Class_Initialize_Renamed()
        colToken = New Collection
        DecidedTypes = New Collection
        HasText = False
        HasTag = False
    End Sub
    Public Sub New(ByVal vobjParent As clsHTMLItems)
        MyBase.New()
        Parent = vobjParent
        Class_Initialize_Renamed()
    End Sub
    ''' <summary>
    ''' Appends one token and raises HasTag or HasText to match it. Every path that builds or copies
    ''' blocks in this class goes through here, except the front inserts done by Adjust and
    ''' prvCheckNameAndKeyword.
    ''' </summary>
    Public Sub AddToken(ByVal token As String)
        ' Blockにデータを追加する
        Dim buf As String = ""
        buf = token
        ' Tags are stored exactly as given; only text tokens are normalised.
        If token.StartsWith("<") Then
            HasTag = True
        Else
            HasText = True
            ' Text without 例 loses its half-width and full-width spaces, so "山田 太郎" is stored as
            ' "山田太郎". Text containing 例 keeps its spaces, which is what lets mblnNoSpaceExample
            ' find gaps inside an example.
            If InStr(token, "例") <= 0 Then
                buf = Replace(buf, " ", "")
                buf = Replace(buf, "　", "")
            End If
        End If
        colToken.Add(buf)
    End Sub
    ''' <summary>
    ''' Appends every token of targetBlock through AddToken, so the space-stripping and flag rules
    ''' apply again. targetBlock itself is not changed, and neither block's scores are recomputed.
    ''' </summary>
    Public Sub CatBlock(ByRef targetBlock As clsHTMLItemBlock)
        '   Block  targetBlockの内容を現在のBlockに追加
        Dim i, cnt As Integer
        With targetBlock.colToken
            cnt = .Count
            For i = 1 To cnt
                AddToken(CStr(.Item(i)))
            Next i
        End With
    End Sub
    Public Sub DebugPrint(ByVal cnt As Integer)
        Dim buf As String = ""
    End Sub

    ''' <summary>
    ''' Returns the position where a tag of a different kind from the block's first tag begins, or 0
    ''' when there is none. Divide uses the result as a split point.
    ''' </summary>
    Public Function GetDifferentTypeTag()
        '   これまでに現れたタグの種類と違う種類のタグかどうかを確認

        Dim i As Integer, targetPoint As Integer, fPrevPosIsTarget As Boolean
        Dim crPoint As Integer
        Dim prevCheckTag As String
        Dim prevCheckSpecial As String
        Dim prevCheckName As String
        Dim targetName As String
        Dim targetType As String
        Dim targetSpecial As String
        Dim targetTag As String = ""
        Dim targetToken As String = ""

        'SPECIALも考慮に入れる
        prevCheckTag = "-----"
        prevCheckSpecial = ""
        prevCheckName = ""
        targetType = ""
        targetName = ""
        targetSpecial = ""

        ' The reference values prevCheck* are set only from the first tag and are never updated,
        ' so every later tag is compared with the first tag. The marker "-----" means no tag has
        ' been seen yet.
        With colToken
            For i = 1 To .Count
                targetToken = .Item(i)
                If targetToken.StartsWith("<") Then
                    ' An empty attribute name makes GetTagValue return the element name here,
                    ' which is then compared with "TEXTAREA".
                    targetName = GetTagValue(targetToken, "")
                    ' A TEXTAREA that directly follows a tag whose special is "pref" is treated as
                    ' INPUT, so it does not count as a new kind of tag after that tag.
                    If targetName = "TEXTAREA" Then
                        If fPrevPosIsTarget Then
                            targetName = "INPUT"
                        End If
                    End If
                    targetType = GetTagValue(targetToken, "type")
                    targetSpecial = GetTagValue(targetToken, "special")

                    If prevCheckTag = "-----" Then
                        prevCheckTag = targetType
                        prevCheckName = targetName
                        prevCheckSpecial = targetSpecial
                        targetPoint = i
                    Else
                        ' In VB And binds tighter than Or. The split happens when the type
                        ' attribute differs, or when the element name differs while neither tag
                        ' has a special attribute. For example, a first tag <INPUT type=text>
                        ' followed by <SELECT> compares "text" with "" and splits.
                        If prevCheckTag <> targetType Or _
                           prevCheckName <> targetName And _
                           targetSpecial = "" And prevCheckSpecial = "" Then
                            ' When a $CR$ or $TR$ text token lies after the first tag, the split
                            ' starts right after the latest one, so the label text before the new
                            ' tag goes with it. For tokens 1 <INPUT>, 2 "$CR$", 3 "電話", 4
                            ' <SELECT>, crPoint 2 is greater than targetPoint 1, so the result is
                            ' 3 and not 4.
                            If crPoint > targetPoint Then
                                GetDifferentTypeTag = crPoint + 1
                            Else
                                GetDifferentTypeTag = i
                            End If
                            Exit Function
                        End If
                        ' The first clause matches the previous test, so this branch can only fire
                        ' through its And part. That happens when the element name differs, the
                        ' current tag has no special and the first tag's special is "pref".
                        If prevCheckTag <> targetType Or _
                           prevCheckName <> targetName And _
                           targetSpecial = "" And prevCheckSpecial = "pref" Then
                            If crPoint > targetPoint Then
                                GetDifferentTypeTag = crPoint + 1
                            Else
                                GetDifferentTypeTag = i
                            End If
                            Exit Function
                        End If
                    End If
                    ' Records whether the tag just seen is "pref"-special, for the TEXTAREA rule
                    ' applied to the next tag.
                    fPrevPosIsTarget = (targetSpecial = "pref")
                Else
                    ' crPoint keeps the position of the latest text token in which InstrMulti
                    ' reports $CR$ or $TR$.
                    If InstrMulti(targetToken, "$CR$", "$TR$") > 0 Then
                        crPoint = i
                    End If
                End If
            Next
        End With
        GetDifferentTypeTag = 0
    End Function
    ''' <summary>
    ''' Splits a block made of several radio groups. The first tag must have type radio; the result
    ''' is the first later radio tag whose name differs from the first one, adjusted by the same
    ''' line-break rule as GetDifferentTypeTag. The result is 0 when nothing matches.
    ''' </summary>
    Public Function GetDifferentRadio()
        '   これまでに現れたタグの種類と違う種類のタグかどうかを確認

        Dim i As Integer, targetPoint As Integer
        Dim crPoint As Integer
        Dim prevCheckTag As String
        Dim targetType As String
        Dim targetName As String
        Dim prevCheckName As String
        Dim targetToken As String = ""

        prevCheckTag = "-----"
        prevCheckName = "-----"
        targetType = ""
        targetName = ""

        With colToken
            For i = 1 To .Count
                targetToken = .Item(i)
                If targetToken.StartsWith("<") Then
                    targetType = GetTagValue(targetToken, "type")
                    targetName = GetTagValue(targetToken, "name")
                    If prevCheckTag = "-----" Then
                        prevCheckTag = targetType
                        prevCheckName = targetName
                        targetPoint = i
                    Else
                        ' When the first tag is not a radio this function never finds a split,
                        ' whatever follows.
                        If prevCheckTag = "radio" Then
                            If prevCheckTag = targetType And prevCheckName <> targetName Then
                                If crPoint > targetPoint Then
                                    GetDifferentRadio = crPoint + 1
                                Else
                                    GetDifferentRadio = i
                                End If
                                Exit Function
                            End If
                        End If
                    End If
                Else
                    If InstrMulti(targetToken, "$CR$", "$TR$") > 0 Then
                        crPoint = i
                    End If
                End If
            Next
        End With
        GetDifferentRadio = 0
    End Function

    ''' <summary>
    ''' Only for blocks in which every tag is selectable. The scan walks backward to the last
    ''' non-empty text token, and that single token decides the result. If it matches one of seven
    ''' keyword types or contains 例, the result is the position after it; otherwise the result is 0.
    ''' Every branch inside the loop exits, so earlier text is never examined.
    ''' </summary>
    Private Function mlngGetInputTextInSelectable() As Long
        On Error GoTo mlngGetInputTextInSelectable_Err
        Dim i As Long, vstrToken As String

        If HasOnlySelectableTags() = False Then
            mlngGetInputTextInSelectable = 0
            Exit Function
        End If

        For i = colToken.Count To 1 Step -1
            vstrToken = colToken.Item(i)
            ' Removing $CR$ first means tokens that are only line breaks are skipped and do not
            ' count as the last text.
            vstrToken = vstrToken.Replace("$CR$", "")
            If vstrToken <> "" Then
                If vstrToken.StartsWith("<") = False Then
                    ' Returning i+1 keeps this text in the current block and makes the following
                    ' tokens the tail that Divide moves into a new block.
                    If CheckKeyword(typeFullName, vstrToken) > 0 Then mlngGetInputTextInSelectable = i + 1 : Exit Function
                    If CheckKeyword(typeNameKana, vstrToken) > 0 Then mlngGetInputTextInSelectable = i + 1 : Exit Function
                    If CheckKeyword(typeTel, vstrToken) > 0 Then mlngGetInputTextInSelectable = i + 1 : Exit Function
                    If CheckKeyword(typeFax, vstrToken) > 0 Then mlngGetInputTextInSelectable = i + 1 : Exit Function
                    If CheckKeyword(typeMobileTel, vstrToken) > 0 Then mlngGetInputTextInSelectable = i + 1 : Exit Function
                    If CheckKeyword(typeEmail, vstrToken) > 0 Then mlngGetInputTextInSelectable = i + 1 : Exit Function
                    If CheckKeyword(typeZip, vstrToken) > 0 Then mlngGetInputTextInSelectable = i + 1 : Exit Function

                    If InStr(vstrToken, "例") > 0 Then
                        mlngGetInputTextInSelectable = i + 1
                        Exit Function
                    Else
                        mlngGetInputTextInSelectable = 0
                        Exit Function
                    End If
                End If
            End If
        Next i


        mlngGetInputTextInSelectable = 0
        Exit Function

mlngGetInputTextInSelectable_Err:
        Dim Err As Exception
        Exit Function
    End Function

    ''' <summary>
    ''' Tries three split finders in a fixed order: radio-group change, tag-kind change, then
    ''' trailing text in a selectable block. The first nonzero position wins. Returns Nothing when
    ''' the block has no tag or no position above 1 is found. Unlike DivideSpecialBlock and
    ''' Divide20, it does not call Check, so the scores of both blocks stay as they were until Check
    ''' runs.
    ''' </summary>
    Public Function Divide() As clsHTMLItemBlock
        '   Blockの分割
        '   別のタグ(異なる種類のタグ)があればその部分で２つのBlockに
        '   分割する。 戻り Newブロック

        Dim DiffIdx As Integer
        Dim newBlock As clsHTMLItemBlock

        If Not HasTag Then
            Exit Function
        End If

        '   違うタグの存在するかどうかを調べる位置の取得
        DiffIdx = GetDifferentRadio()
        If DiffIdx = 0 Then DiffIdx = GetDifferentTypeTag()


        ' Consulted only when neither tag-based finder returned a position.
        If DiffIdx = 0 Then DiffIdx = mlngGetInputTextInSelectable()

        ' A position of 1 would move the whole block, so only positions from 2 upward produce a
        ' split.
        If DiffIdx > 1 Then
            newBlock = New clsHTMLItemBlock(Parent)
            '---------------------------------------------------
            '   DiffIdx以降を新Blockに移し、
            '   旧Blockから削除
            '---------------------------------------------------
            '   New Block作成、 DiffIdx以降のtokenを移す
            Do While colToken.Count >= DiffIdx
                ' Removing the item at DiffIdx shifts the later items down, so the same index is
                ' read until the tail is gone. The new block's flags come from AddToken, while
                ' this block keeps the flags it already had.
                newBlock.AddToken(CStr(colToken.Item(DiffIdx)))
                colToken.Remove(DiffIdx)
            Loop

            Divide = newBlock
            Exit Function
        End If

    End Function
    ''' <summary>
    ''' Splits right after the first tag that has any special attribute. With a special tag at
    ''' position 3 of 6 tokens, tokens 4 to 6 move to the new block. When that tag is the last
    ''' token, nothing moves and an empty new block is still returned after Check.
    ''' </summary>
    Public Function DivideSpecialBlock() As clsHTMLItemBlock
        'Block特殊分割
        '主に年・月　→　都道府県の領域を区別するために行われる
        Dim i As Integer
        Dim newBlock As clsHTMLItemBlock

        Dim dividePointer As Integer = -1
        Dim targetToken As String

        Dim tmpString As String = ""
        With colToken
            For i = 1 To .Count
                tmpString = .Item(i)
                If tmpString.StartsWith("<") Then
                    If GetTagValue(tmpString, "special") <> "" Then
                        dividePointer = i + 1
                        Exit For
                    End If
                End If
            Next i
        End With

        ' Returns Nothing when no tag has a special attribute.
        If dividePointer < 0 Then Return Nothing

        '分割する
        newBlock = New clsHTMLItemBlock(Parent)

        '   New Block作成、 DiffIdx以降のtokenを移す
        Do While colToken.Count >= dividePointer
            targetToken = colToken.Item(dividePointer)
            newBlock.AddToken(targetToken)
            colToken.Remove(dividePointer)
        Loop

        '   Check
        Check()
        ' Both blocks are re-scored without a previous-block argument, so the neighbour-based
        ' fallbacks in Check are not applied here.
        newBlock.Check()

        DivideSpecialBlock = newBlock
        Exit Function
    End Function
    ''' <summary>
    ''' Runs only when IsMultiple reports two or more types with both name and keyword hits. It
    ''' takes the first tag's type from mintGetTagType and looks for the next tag whose known type
    ''' differs. It then chooses a split point between them and re-runs Check on both blocks.
    ''' </summary>
    Public Function Divide20() As clsHTMLItemBlock
        '   Blockの分割

        Dim i As Integer
        Dim posPrev As Integer
        Dim posNext As Integer
        Dim prevTagType As Integer
        Dim nextTagType As Integer
        Dim separatorPos As Integer
        Dim targetToken As String
        Dim newBlock As clsHTMLItemBlock
        Dim tokenType As Integer
        Dim separatorFound As Boolean

        If Not IsMultiple() Then Exit Function

        '前方をサーチ
        newBlock = Nothing
        posNext = -1

        i = 1
        Do While i <= colToken.Count
            targetToken = colToken.Item(i)
            If targetToken.StartsWith("<") Then
                posPrev = i
                prevTagType = mintGetTagType(targetToken)
                Exit Do
            End If
            i = i + 1
            ' The loop exits before examining the last token, so a block whose first tag is its
            ' final token is never split.
            If i = colToken.Count Then Exit Function
        Loop

        '後方サーチ
        For i = posPrev + 1 To colToken.Count
            targetToken = colToken.Item(i)
            If targetToken.StartsWith("<") Then
                nextTagType = mintGetTagType(targetToken)
                ' Tags whose type cannot be decided (-1) are passed over rather than treated as a
                ' change of type.
                If prevTagType <> nextTagType And nextTagType <> -1 Then
                    posNext = i
                    Exit For
                End If
            End If
        Next

        If posNext = -1 Then Exit Function

        '分割位置を検討、前方\n、<TR>、前方NG以降（前方末から検討）

        '改行の場所を探す（prev-nextの間）
        separatorFound = False
        ' The next differing tag is the default split point when no better separator turns up.
        separatorPos = posNext   '分割場所は見つからなければ次の入力フォーム
        ' When the two tags are adjacent there is nothing between them, so the split falls at the
        ' second tag.
        If posPrev + 1 = posNext Then
            separatorFound = True
        End If
        If separatorFound = False Then
            ' $TR$　分割 （後方から検索）
            For i = posNext To posPrev Step -1
                ' Searching backward from the second tag to the first, the split goes just after
                ' the latest token containing $TR$. With the first tag at 2, "$TR$" at 4 and the
                ' next tag at 6, the split point is 5.
                targetToken = colToken.Item(i)
                If InStr(targetToken, "$TR$") > 0 Then
                    separatorPos = i + 1
                    separatorFound = True
                    Exit For
                End If
            Next
        End If

        If separatorFound = False Then
            '前方、NGlist TEXT分割 （前方から検索）
            For i = posPrev + 1 To posNext - 1
                ' Checks the tokens between the two tags from front to back. The first one whose
                ' text or tag type is known and differs from the first tag's type becomes the
                ' split point, so label text for the next field leaves with it.
                targetToken = colToken.Item(i)
                tokenType = GetTagTextType(targetToken)
                If tokenType <> -1 And tokenType <> prevTagType Then
                    separatorPos = i
                    Exit For
                End If
            Next
        End If

        ' Comparing an Integer with Nothing compares it with 0.
        If separatorPos = Nothing Then Exit Function

        '   分割実行
        newBlock = New clsHTMLItemBlock(Parent)
        '   分割位置から、tokenを移動
        Do While colToken.Count >= separatorPos
            targetToken = colToken.Item(separatorPos)
            newBlock.AddToken(targetToken)
            colToken.Remove(separatorPos)
        Loop

        '   Check
        Check()
        newBlock.Check()

        Divide20 = newBlock
        Exit Function
    End Function
    ''' <summary>
    ''' Same search as Divide20 with three differences: no IsMultiple gate, no $TR$ search, and a
    ''' tag of unknown type (-1) counts as a change.
    ''' </summary>
    Public Function Divide21zzz() As clsHTMLItemBlock
        '   Blockの分割
        Dim i As Integer
        Dim posPrev As Integer
        Dim posNext As Integer
        Dim prevTagType As Integer
        Dim nextTagType As Integer
        Dim separatorPos As Integer
        Dim targetToken As String
        Dim newBlock As clsHTMLItemBlock
        Dim tmpInt As Integer

        '前方をサーチ
        newBlock = Nothing
        posNext = -1

        i = 1
        Do While i <= colToken.Count
            targetToken = colToken.Item(i)
            If targetToken.StartsWith("<") Then
                posPrev = i
                prevTagType = mintGetTagType(targetToken)
                Exit Do
            End If
            i = i + 1
            If i = colToken.Count Then Exit Function
        Loop

        '後方サーチ
        For i = posPrev + 1 To colToken.Count
            targetToken = colToken.Item(i)
            If targetToken.StartsWith("<") Then
                nextTagType = mintGetTagType(targetToken)
                If prevTagType <> nextTagType Then
                    posNext = i
                    Exit For
                End If
            End If
        Next

        If posNext = -1 Then Exit Function

        '分割位置を検討、前方\n、<TR>、前方NG以降（前方末から検討）

        '改行の場所を探す（prev-nextの間）
        separatorPos = posNext   '分割場所は見つからなければ次の入力フォーム
        If posPrev + 1 = posNext Then
            separatorPos = posNext
        Else
            '前方、NGlist TEXT分割 （前方から検索）
            For i = posPrev + 1 To posNext - 1
                targetToken = colToken.Item(i)
                tmpInt = GetTagTextType(targetToken)
                If tmpInt <> -1 And tmpInt <> prevTagType Then
                    separatorPos = i
                    Exit For
                End If
            Next
        End If

        If separatorPos = Nothing Then Exit Function

        '   分割実行
        newBlock = New clsHTMLItemBlock(Parent)
        '   分割位置から、tokenを移動
        Do While colToken.Count >= separatorPos
            targetToken = colToken.Item(separatorPos)
            newBlock.AddToken(targetToken)
            colToken.Remove(separatorPos)
        Loop

        '   Check
        Check()
        newBlock.Check()

        Divide21zzz = newBlock
        Exit Function
    End Function
    ''' <summary>
    ''' Returns the lowest type index 1 to 28 for which CheckName accepts the element name. Failing
    ''' that, it returns the lowest type whose keywords appear in the label registered for the tag's
    ''' id. When neither matches, the result is -1.
    ''' </summary>
    Private Function mintGetTagType(ByVal tag As String) As Integer
        Dim i As Integer
        Dim tagName As String
        Dim fDecided As Integer
        Dim labelStr As String
        Dim hlabel As HTMLLabel
        Dim key As String

        tagName = GetTagName(tag)

        For i = 1 To 28
            fDecided = CheckName(CShort(i), tagName)
            If fDecided > 0 Then
                mintGetTagType = i
                Exit Function
            End If
        Next i

        Dim tmpType As String = ""
        key = GetTagValue(tag, "id")
        ' Tags whose id has no entry in Parent.HTMLLabels cannot be typed by label and give -1.
        If Parent.HTMLLabels.ContainsKey(key) = False Then
            mintGetTagType = -1
            Exit Function
        Else
            hlabel = Parent.HTMLLabels.Item(key)
            labelStr = hlabel.ToString

            For i = 1 To 28
                fDecided = CheckKeyword(CShort(i), labelStr)
                If fDecided > 0 Then
                    mintGetTagType = i
                    Exit Function
                End If
            Next i
            mintGetTagType = -1
        End If
    End Function
    ''' <summary>
    ''' Returns the lowest type index whose keywords CheckKeyword finds in the text, or -1 when none
    ''' match.
    ''' </summary>
    Private Function GetTextType(ByVal Text As String)
        Dim i As Integer
        Dim fDecided As Integer

        For i = 1 To 28
            fDecided = CheckKeyword(CShort(i), Text)
            If fDecided > 0 Then
                GetTextType = i
                Exit Function
            End If
        Next i
        GetTextType = -1
    End Function
    ''' <summary>
    ''' Sends tags to mintGetTagType and text to GetTextType, so callers can type any token.
    ''' </summary>
    Private Function GetTagTextType(ByVal Text As String)
        If Left(Text, 1) = "<" Then
            GetTagTextType = mintGetTagType(Text)
        Else
            GetTagTextType = GetTextType(Text)
        End If
    End Function
    ''' <summary>
    ''' Moves this block's last token to the front of nextBlock when it is text, the next block
    ''' starts with a tag, and some type i has both a keyword in that text and a CheckName hit on
    ''' that tag. The lowest such i wins. Both blocks are then re-checked.
    ''' </summary>
    Public Sub Adjust(ByRef nextBlock As clsHTMLItemBlock)
        'Block間の境界調整
        ' ローカル変数宣言
        Dim i As Integer
        Dim buf As String = ""
        Dim buf2 As String = ""
        ' Any error, such as an empty token list making Item(Count) fail, jumps to errFixed and
        ' leaves both blocks unchanged.
        On Error GoTo errFixed

        '前後のBlockに絶対分離指定
        If AbsoluteSeparater Or nextBlock.AbsoluteSeparater Then Exit Sub

        buf = colToken.Item(colToken.Count)
        buf2 = nextBlock.colToken.Item(1)

        ' Only text-then-tag boundaries are adjusted; every other pair leaves through errFixed,
        ' which is also the normal exit.
        If buf.StartsWith("<") Then GoTo errFixed
        If buf2.StartsWith("<") = False Then GoTo errFixed

        For i = 1 To 28  ' タイプ月まで
            If CheckKeyword(CShort(i), buf) > 0 Then      ' IsName()ではなくCheckKeyword
                If CheckName(CShort(i), buf2) > 0 Then
                    colToken.Remove(colToken.Count)
                    ' Inserting with Before 1 puts the text ahead of the next block's first tag.
                    ' The token is added directly rather than through AddToken, so nextBlock's
                    ' HasText is not raised by this move.
                    nextBlock.colToken.Add(buf, , 1)

                    '   調整結果に影響の出るのは次のBlockトークンの再チェックだけでいいかな
                    nextBlock.Check()
                    Check()
                    Exit Sub
                End If
            End If
        Next
errFixed:
        Exit Sub
    End Sub
    ''' <summary>
    ''' Puts the hint text first, then this block's text, separated by a space. GetAllTextWithHint
    ''' uses the opposite order.
    ''' </summary>
    Public ReadOnly Property AllTextWitHint() As String
        Get
            If IsNothing(HintBlock) = False Then
                AllTextWitHint = HintBlock.GetAllText & " " & GetAllText()
            Else
                AllTextWitHint = GetAllText()
            End If
        End Get
    End Property
    ''' <summary>
    ''' Joins every text token with spaces removed and skips tags. Markers stay in place, so tokens
    ''' "お名前", "$CR$", &lt;INPUT&gt;, "例 山田" give "お名前$CR$例山田".
    ''' </summary>
    Public Function GetAllText() As String
        Dim i As Integer
        Dim strTarget As String = ""
        Dim strReturn As String = ""
        Dim vstrextOnly As String = ""

        With colToken
            For i = 1 To .Count
                strTarget = .Item(i)
                If strTarget.StartsWith("<") = False Then
                    strTarget = Replace(strTarget, " ", "")
                    strTarget = Replace(strTarget, "　", "")
                    vstrextOnly &= strTarget
                End If
            Next i
        End With
        GetAllText = vstrextOnly
    End Function
    ''' <summary>
    ''' Returns this block's text, then a space, then the hint's text when a hint is set.
    ''' </summary>
    Public Function GetAllTextWithHint() As String
        ' すべてのテキストを取得する
        ' １文字列として返す
        Dim strReturn As String = ""

        strReturn = GetAllText()
        If IsNothing(HintBlock) = False Then
            strReturn &= " " & HintBlock.GetAllText()
        End If

        GetAllTextWithHint = strReturn
        Exit Function

    End Function
    ''' <summary>
    ''' Removes a token that is blank once $CR$ is stripped whenever the token before it is also
    ''' blank. Working backward keeps the unvisited positions valid. For "A", "$CR$", "$CR$$CR$",
    ''' "$CR$", positions 4 and 3 go and "A", "$CR$" remain. Tokens holding $TR$ are never blank by
    ''' this test.
    ''' </summary>
    Public Sub CleanCR()
        '   連続する$CR$を削除する
        Dim tokenCount As Integer
        Dim i As Integer
        Dim targetToken As String
        Dim buf As String = ""
        Dim prevToken As String

        With colToken
            tokenCount = .Count
            If tokenCount <= 1 Then Exit Sub

            For i = tokenCount To 2 Step -1
                targetToken = .Item(i)
                prevToken = .Item(i - 1)
                If targetToken.Replace("$CR$", "") = "" Then
                    If prevToken.Replace("$CR$", "") = "" Then
                        .Remove(i)
                    End If
                End If
            Next i
        End With
    End Sub
    ''' <summary>
    ''' Decides whether the block is an example line rather than a field label, mainly from what
    ''' follows 例 and from which keyword precedes it.
    ''' </summary>
    Public Function IsExample() As Boolean
        'Blockが例であるかどうかを確認します
        Dim flagExample As Boolean
        Dim buf As String
        Dim posExample As Long

        ' A text-only block without example wording is never an example. Blocks that have tags
        ' skip this gate.
        If HasText = True AndAlso HasTag = False Then
            flagExample = HasExample()
            If flagExample = False Then
                IsExample = False
                Exit Function
            End If
        End If

        buf = GetAllText()

        'もしバッファの先頭が例から始まっていたら例
        If buf.StartsWith("例") = True Then
            IsExample = True
            Exit Function
        End If

        ' buf is cut to the text before the first 例, while exampleText holds the extracted
        ' example, so keywords are looked for only before the example.
        posExample = InStr(buf, "例")

        If posExample <= 0 Then
            IsExample = False
            Exit Function
        End If

        '例から始まる場所を切り取る
        Dim exampleText As String = mstrCutExample(buf)
        buf = Left(buf, posExample - 1)
        Dim keywordPosExample As Long

        ' An example containing @ or ＠ is an example block only when the text before 例 has no
        ' email keyword. With an email keyword in front, the block is kept as the email field
        ' itself.
        If InstrMulti(exampleText, "@", "＠") > 0 Then
            '例にEMAILがある場合
            keywordPosExample = CheckKeyword(typeEmail, buf)
            IsExample = (keywordPosExample <= 0)
            Exit Function
        End If

        ' With a telephone keyword before 例, an example having exactly two hyphens, such as
        ' "03-1234-5678", or one that is fully numeric marks the block as the phone field and not
        ' an example.
        If CheckKeyword(typeTel, buf) > 0 Then
            '例の前にTELに関するキーワードがあるとき、
            '例が電話番号ならば、exampleブロックにしない
            If exampleText.Length - exampleText.Replace("-", "").Length = 2 Then
                IsExample = False
                Exit Function
            End If
            If IsNumeric(exampleText) Then
                IsExample = False
                Exit Function
            End If
        End If

        IsExample = True
        Exit Function


    End Function
    ''' <summary>
    ''' True when the text contains 例. It is also true for date text that has 年, 月 and 日 together
    ''' with both 場合 and 入力. Otherwise the default False is returned.
    ''' </summary>
    Public Function HasExample() As Boolean
        ' 例等を含んでいるかどうかを返す
        ' 例その他を含んでいればTRUE
        Dim buf

        buf = GetAllText()

        If InStr(buf, "例") > 0 Then
            HasExample = True
        ElseIf InStr(buf, "年") > 0 AndAlso InStr(buf, "月") > 0 AndAlso InStr(buf, "日") > 0 Then
            '特殊処理
            '和暦・西暦　の場合分けかつ例を含む場合
            If InstrMulti(buf, "場合") > 0 Then
                If InstrMulti(buf, "入力") > 0 Then
                    HasExample = True
                End If
            End If
        End If
    End Function
    Public Function IsTRBeginBlock() As Boolean
        Dim targetToken As String

        ' An empty block is neither TR-begin nor TR-end.
        If colToken.Count <= 0 Then Return False
        targetToken = colToken.Item(1)
        ' Only the first token is examined, and "$/TR$" does not begin with "$TR$", so a closing
        ' marker never counts as a begin.
        Return targetToken.StartsWith("$TR$")

    End Function
    Public Function IsTREndBlock() As Boolean
        Dim targetToken As String

        If colToken.Count <= 0 Then Return False
        targetToken = colToken.Item(colToken.Count)
        Return targetToken.StartsWith("$/TR$")

    End Function
    ''' <summary>
    ''' True only when the first token opens with $TR$ and the last opens with $/TR$. IsMeaningless
    ''' uses this to drop empty rows.
    ''' </summary>
    Public Function IsTRBlock() As Boolean
        Dim beginTagFound, endTagFound As Boolean
        beginTagFound = IsTRBeginBlock()
        endTagFound = IsTREndBlock()

        Return (beginTagFound And endTagFound)

    End Function
    Public ReadOnly Property IsHintBlock() As Boolean
        Get
            ' A text-only block that opens a table row can serve as a hint for the blocks that
            ' follow.
            Return (IsTRBeginBlock() And Me.HasTag = False)
        End Get
    End Property
    ''' <summary>
    ''' True for a tag-free block whose text, once $CR$ is stripped, has a keyword of one of four
    ''' name, kana, zip or email types. Errors fall to Exit Function, which returns False.
    ''' </summary>
    Public Function IsInputText() As Boolean
        Try
            If HasTag Then Return False

            Dim targetText As String
            targetText = GetAllText()

            targetText = targetText.Replace("$CR$", "")
            If targetText = "" Then Return False

            If CheckKeyword(typeFullName, targetText) > 0 Then Return True
            If CheckKeyword(typeNameKana, targetText) > 0 Then Return True
            If CheckKeyword(typeZip, targetText) > 0 Then Return True
            If CheckKeyword(typeEmail, targetText) > 0 Then Return True

            Return False

        Catch exp As Exception
            Exit Function
        End Try

    End Function
    ''' <summary>
    ''' Concatenates the tag tokens in order and lower-cases the whole result. With no tags the
    ''' result is empty.
    ''' </summary>
    Public Function GetAllTags() As String
        ' タグのテキストを取得する
        ' １文字列として返す
        Dim i As Integer
        Dim targetStr As String = ""
        Dim strReturn As String

        With colToken
            For i = 1 To .Count
                targetStr = .Item(i)
                If targetStr.StartsWith("<") Then
                    strReturn = strReturn & targetStr
                End If
            Next i
        End With

        GetAllTags = StrConv(strReturn, VbStrConv.LowerCase)
        Exit Function

    End Function
    '-------------------------------------------------
    ' 例取り出し系 取り出したい文字列(A)、
    '      centerLocationで指定した文字列の前後関係から(A)を探します
    '          括弧 (A) （A）などで指定した文字列を返す
    '-------------------------------------------------
    Private Function mstrCutKakko(ByVal vstrText As String, vlngCenter As Long, vstrStart As String, vstrEnd As String) As String

        ' Searches backward from vlngCenter for the opening bracket, keeps what follows it, cuts
        ' at the first closing bracket and trims. For "(090-1234)x" with "(" and ")" the result is
        ' "090-1234". Without an opening bracket the whole text comes back; without a closing one,
        ' the text after the opening bracket comes back untrimmed.
        Dim vstrReturn As String = vstrText
        Dim vlngBegin, vlngEnd As Long

        '括弧を考慮し、指定した文字列を抜き出す関数

        vlngBegin = InStrRev(vstrText, vstrStart, vlngCenter)
        If vlngBegin <= 0 Then
            '　始まり括弧が見つかりません。
            Return vstrReturn
        End If
        vstrReturn = Mid$(vstrReturn, vlngBegin + 1)

        vlngEnd = InStr(vstrReturn, vstrEnd)
        If vlngEnd <= 0 Then
            Return vstrReturn '終わり括弧が見つかりませんでした。
        End If

        vstrReturn = Left$(vstrReturn, vlngEnd - 1)
        vstrReturn = vstrReturn.Trim
        Return vstrReturn

    End Function
    '-------------------------------------------------
    ' 例取り出し
    ' 例、見本等の項目の後ろの数字等を切り出す
    '
    '-------------------------------------------------
    Public ReadOnly Property Example() As String
        Get
            ' Runs mstrCutExample on the block's joined text; the result is "" when the block has
            ' no 例.
            Return mstrCutExample(GetAllText)
        End Get
    End Property
    ''' <summary>
    ''' Extracts the example value that follows 例. It first strips colons, $CR$ and 、, then rewrites
    ''' date wording into the 例 form. It takes the text after 例, prefers a bracketed part when one
    ''' lies before any slash, and otherwise strips closing brackets.
    ''' </summary>
    Private Function mstrCutExample(ByVal vstrText As String) As String
        '
        '-------------------------------------------------
        Dim vstrTarget As String = vstrText
        Dim vlngExample, vlng例, vlngYear, vlngArrow As Long
        Dim vlng括弧, vlng区切り前, vlng区切り後 As Long
        Dim vlng区切り, vlng区切り前数字, vlng区切り順 As Integer
        Dim vstrExample As String

        vstrTarget = vstrTarget.Replace(":", "").Replace("$CR$", "").Replace("、", "")
        vstrTarget = vstrTarget.Replace("：", "").Trim()

        ' Date instructions are rewritten into the 例 form and cut before 入力. "西暦の場合は1980年1月1日と入力"
        ' becomes "西暦の例1980年1月1日" and finally yields "1980年1月1日".
        If InStr(vstrTarget, "年") > 0 AndAlso InStr(vstrTarget, "月") > 0 AndAlso InStr(vstrTarget, "日") > 0 Then
            '特殊処理
            '和暦・西暦　の場合分け
            If InstrMulti(vstrTarget, "場合") > 0 Then
                If InstrMulti(vstrTarget, "入力") > 0 Then
                    vstrTarget = vstrTarget.Replace("場合は", "例")
                    vstrTarget = vstrTarget.Replace("場合", "例")
                    vstrTarget = vstrTarget.Replace("と入力", "入力")
                    vlngExample = InStr(vstrTarget, "入力")
                    vstrTarget = Mid(vstrTarget, 1, vlngExample - 1)
                End If
            End If
        End If

        vlng例 = InStr(vstrTarget, "例")
        vlngArrow = InstrMulti(vstrTarget, "→", "->")
        vlngYear = InStr(vstrTarget, "年")
        Dim vlngYear2 As Long = InStrRev(vstrTarget, "年")

        ' When there is 例, an arrow and two different 年 positions, only the text after the arrow
        ' is kept. "例平成2年→1990年" becomes "例 1990年" and yields "1990年".
        If vlng例 > 0 AndAlso vlngArrow > 0 AndAlso vlngYear > 0 AndAlso vlngYear <> vlngYear2 Then
            vstrTarget = "例 " & vstrTarget.Substring(vlngArrow)
        End If

        vlngExample = InStr(vstrTarget, "例")
        ' Text without 例 has no example, so the result is "".
        If vlngExample <= 0 Then Return ""
        vstrTarget = Mid(vstrTarget, vlngExample + 1)

        vstrTarget = vstrTarget.Trim
        vlng区切り前 = InstrMulti(vstrTarget, "/", "／")
        ' Without a slash the limit becomes 99999, so any bracket found qualifies; with a slash,
        ' only brackets before the first slash are used.
        If vlng区切り前 <= 0 Then vlng区切り前 = 99999

        ' Values that start with a digit skip the bracket search and go straight to bracket
        ' stripping. Otherwise the bracket kinds are tried in the fixed order ( （ [ ［ < ＜ and the
        ' first one found wins.
        If IsNumeric(Left(vstrTarget, 1)) = False Then


            vlng括弧 = InStrRev(vstrTarget, "(", vlngExample)
            If vlng括弧 > 0 AndAlso vlng括弧 < vlng区切り前 Then
                Return mstrCutKakko(vstrTarget, vlngExample, "(", ")")
            End If

            vlng括弧 = InStrRev(vstrTarget, "（", vlngExample)
            ' For "例（03-1234-5678）" the half-width search finds nothing, the full-width one finds
            ' position 1, and mstrCutKakko returns "03-1234-5678".
            If vlng括弧 > 0 AndAlso vlng括弧 < vlng区切り前 Then
                Return mstrCutKakko(vstrTarget, vlngExample, "（", "）")
            End If

            vlng括弧 = InStrRev(vstrTarget, "[", vlngExample)
            If vlng括弧 > 0 AndAlso vlng括弧 < vlng区切り前 Then
                Return mstrCutKakko(vstrTarget, vlngExample, "[", "]")
            End If

            vlng括弧 = InStrRev(vstrTarget, "［", vlngExample)
            If vlng括弧 > 0 AndAlso vlng括弧 < vlng区切り前 Then
                Return mstrCutKakko(vstrTarget, vlngExample, "［", "］")
            End If

            vlng括弧 = InStrRev(vstrTarget, "<", vlngExample)
            If vlng括弧 > 0 AndAlso vlng括弧 < vlng区切り前 Then
                Return mstrCutKakko(vstrTarget, vlngExample, "<", ">")
            End If

            vlng括弧 = InStrRev(vstrTarget, "＜", vlngExample)
            If vlng括弧 > 0 AndAlso vlng括弧 < vlng区切り前 Then
                Return mstrCutKakko(vstrTarget, vlngExample, "＜", "＞")
            End If

        End If

        ' Only closing brackets are removed here; opening brackets stay in the returned text.
        vstrTarget = vstrTarget.Replace(")", "").Replace("）", "")
        vstrTarget = vstrTarget.Replace("]", "").Replace("］", "")
        vstrTarget = vstrTarget.Replace(">", "").Replace("＞", "")
        vstrTarget = vstrTarget.Trim

        Return vstrTarget

    End Function
    ''' <summary>
    ''' The first text token that contains 例 decides the result. It is True when its extracted
    ''' example has no half-width or full-width space, so "例 0312345678" gives True and "例 山田 太郎"
    ''' gives False. Blocks without 例 give False.
    ''' </summary>
    Private Function mblnNoSpaceExample() As Boolean
        '''''''''
        ' ローカル変数宣言
        Dim cnt As Integer
        Dim i As Integer
        Dim dblSpace As Long
        Dim targetText As String
        Dim cutText As String
        Dim buf As String = ""
        '''''''''

        With colToken

            cnt = .Count()
            For i = 1 To cnt
                buf = .Item(i)

                If Not buf.StartsWith("<") Then
                    If InStr(buf, "例") > 0 Then
                        cutText = mstrCutExample(buf)
                        dblSpace = InstrMulti(cutText, " ", "　")
                        If dblSpace > 0 Then
                            mblnNoSpaceExample = False
                            Exit Function
                        Else
                            mblnNoSpaceExample = True
                            Exit Function
                        End If
                    End If
                End If
            Next i
        End With
        mblnNoSpaceExample = False
    End Function
    '--------------------------------------------
    ' 選択可能タグだけが存在する場合
    '       select,input:radio
    '--------------------------------------------
    Public Function HasOnlySelectableTags() As Boolean
        ' ローカル変数宣言
        Dim i As Integer
        ' True only when at least one tag exists and every tag passes IsSelectableTag; text tokens
        ' do not matter. The first non-selectable tag returns False at once, and a block with no
        ' tags returns False.
        Dim targetToken As String
        Dim tagFound As Boolean
        Dim selectableTagFound As Boolean


        targetToken = ""
        selectableTagFound = True

        With colToken
            For i = 1 To .Count
                targetToken = .Item(i)
                If targetToken.StartsWith("<") Then
                    tagFound = True
                    selectableTagFound = selectableTagFound And IsSelectableTag(targetToken)
                    If selectableTagFound = False Then
                        Return False
                    End If
                Else
                    '   テキストの存在
                End If
            Next i

        End With
        Return (selectableTagFound And tagFound)

    End Function
    '--------------------------------------------
    ' Name と keywordをチェック
    '   全blockにセットする
    '--------------------------------------------
    Public Sub prvCheckNameAndKeyword(ByVal vobjBlockPrev As clsHTMLItemBlock)
        ' ローカル変数宣言
        Dim i As Integer, ii As Integer,
            iii As Integer,
            name1_dbl As Integer,
            name2_dbl As Integer,
            key1_dbl As Integer
        ' Clears and recomputes the name and keyword scores and the per-token type lists. Text
        ' tokens and radio or select labels feed keyword scores; tag orgnm, name or value feeds
        ' name scores; special attributes add fixed types. The previous block can add an
        ' office-address marker at the end. Check calls this before the anti-keyword and AND
        ' passes, which depend on its results.
        Dim targetToken As String = ""
        Dim targetTokenx As String = ""
        Dim prevBlockText As String = ""
        Dim fCheckKeyword As Boolean = False
        Dim fCheckName As Boolean = False
        Dim labeltext As String = ""                      ' タグに関連したテキスト文字列
        Dim radioType As String = ""
        Dim selectType As String = ""
        Dim targetName As String = ""
        Dim targetTagName As String = ""                        ' タグ名
        Dim targetTag As String = ""
        Dim agenda As String = ""
        Dim value As String = ""
        Dim fSelectable, fIsTarget, fIsTag As Boolean
        Dim hLabel As HTMLLabel
        Dim hSelection As HTMLSelection

        ' For select tag
        fSelectable = HasOnlySelectableTags()

        ' A fresh collection each call, so positions always line up with the tokens present during
        ' this pass.
        colDecidedTypes = New Collection

        ''''''''''''''''''''''''''''''''''''''''''''''''''''''
        '   前のBlockの内容を多少考慮する
        '

        '勤務先住所の分析
        If vobjBlockPrev Is Nothing = False Then
            prevBlockText = vobjBlockPrev.GetAllText()
        End If

        ' key1_dbl is an Integer, so assigning True stores -1. It is nonzero when the previous
        ' block mentions 勤め or 勤務 together with 住所.
        If InstrMulti(prevBlockText, "勤め", "勤務") > 0 AndAlso InstrMulti(prevBlockText, "住所") > 0 Then
            key1_dbl = True
        Else
            key1_dbl = False
        End If
        ''''''''''''''''''''''''''''''''''''''''''''''''''''


        Array.Clear(resKeywordCheck, 0, resKeywordCheck.Length)
        ' Only the keyword and name arrays are zeroed here; the anti-keyword and AND arrays are
        ' rebuilt by the later passes in Check.
        Array.Clear(resNameCheck, 0, resNameCheck.Length)

        With colToken
            For i = 1 To .Count
                '   Update Result
                Dim tempTypes As New Collection
                targetToken = .Item(i)
                targetTokenx = targetToken
                fIsTarget = False : fIsTag = False
                ' A pure $CR$ token is neither label nor tag and contributes an empty type list.
                If targetToken = "$CR$" Then
                ElseIf targetToken.StartsWith("<") = False Then
                    fIsTarget = True
                    labeltext = targetToken
                Else
                    If targetToken.StartsWith("<INPUT") Then
                        ' Radio inputs take their label from Parent.HTMLLabels by id, and selects
                        ' take the text of all options from Parent.HTMLSelect by name. Other tags
                        ' get no label text and are only name-checked.
                        If GetTagValue(targetToken, "type") = "radio" Then
                            targetTagName = GetTagValue(targetToken, "id")
                            If Parent.HTMLLabels.ContainsKey(targetTagName) Then
                                fIsTarget = True
                                hLabel = Parent.HTMLLabels.Item(targetTagName)
                                labeltext = hLabel.ToString
                            End If
                        End If
                    ElseIf targetToken.StartsWith("<SELECT") Then
                        targetTagName = GetTagValue(targetToken, "name")
                        If Parent.HTMLSelect.ContainsKey(targetTagName) Then
                            fIsTarget = True
                            hSelection = Parent.HTMLSelect.Item(targetTagName)
                            labeltext = hSelection.AllItemsText
                        End If
                    End If
                    ' Every tag is name-checked, whether or not a label was found for it.
                    fIsTag = True : targetTag = targetToken
                End If

                If fIsTarget Then
                    labeltext = labeltext.Replace("$CR$", "")

                    'type=時間:ラベル中の/全10m入力
                    '   以上の場合に、全が/と判断されて、時間が検出されてしまう。
                    '   対応..labeltext中の/を除去すればいいのではないか
                    '2004/9/14  type=時間の時に、時間、で検索するより、「分」で
                    '           検索すべきなのではないかな？

                    For ii = 1 To 28 '月  営業日 以降を一旦除外
                        name2_dbl = 0
                        ' fSelectable starts as the block-wide HasOnlySelectableTags result but is
                        ' overwritten at each tag. For text after a tag it therefore reflects that
                        ' tag alone. While it is True, non-selectable types score 0 unless the
                        ' label contains 例.
                        If fSelectable = True AndAlso typeSelectable(ii) = False AndAlso InStr(labeltext, "例") <= 0 Then
                            name2_dbl = 0
                        Else
                            name2_dbl = CheckKeyword(CShort(ii), labeltext)
                        End If

                        Select Case ii
                            ' Types 3 to 6 share one keyword score. A hit of 2 on type 4 raises
                            ' all four to at least 2, so these types always score together.
                            Case 3, 4, 5, 6
                                resKeywordCheck(3) = CShort(prvMax(resKeywordCheck(3), name2_dbl))
                                resKeywordCheck(4) = CShort(prvMax(resKeywordCheck(4), name2_dbl))
                                resKeywordCheck(5) = CShort(prvMax(resKeywordCheck(5), name2_dbl))
                                resKeywordCheck(6) = CShort(prvMax(resKeywordCheck(6), name2_dbl))
                            Case Else
                                resKeywordCheck(ii) = CShort(prvMax(resKeywordCheck(ii), name2_dbl))
                        End Select

                        ' A type goes into this token's list only when its keyword matched and
                        ' CheckAntiKeyword finds nothing against it in the same label.
                        If name2_dbl > 0 Then
                            name1_dbl = CheckAntiKeyword(CShort(ii), labeltext)
                            If name1_dbl = 0 Then
                                tempTypes.Add(ii)
                            End If
                        End If
                    Next ii
                End If

                '   Check name from Tag
                If fIsTag Then
                    fSelectable = IsSelectableTag(targetTag)
                    selectType = GetTagValue(targetTag, "special")
                    ' These special values add a fixed type to the token's list. "birthtype" and
                    ' "yeartype" add nothing here, and Check handles them later.
                    Select Case selectType
                        Case ""
                        Case "pref"
                            tempTypes.Add(typePref)
                        Case "age"
                            tempTypes.Add(typeAge)
                        Case "monthtype"
                            tempTypes.Add(typeBirthMonth)
                        Case "daytype"
                            tempTypes.Add(typeBirthDay)
                        Case "mobileemail"
                            tempTypes.Add(typeMobileEmail)
                        Case "birthtype", "yeartype"
                            'SPECIALは使わない　08/08/07
                    End Select

                    ' The text given to CheckName is orgnm, falling back to name and then to value
                    ' when the earlier attribute is empty.
                    targetTag = GetTagValue(targetTag, "orgnm")
                    If targetTag = "" Then targetTag = GetTagValue(targetToken, "name")
                    If targetTag = "" Then targetTag = GetTagValue(targetToken, "value")

                    ' Selectable tags are only tested against types for which typeSelectable is
                    ' True.
                    If fSelectable Then
                        For ii = 1 To 28 '月  営業日 以降を一旦除外
                            If typeSelectable(ii) Then
                                name1_dbl = CheckName(CShort(ii), targetTag)
                                Select Case ii
                                    Case 3, 4, 5, 6
                                        ' Name scores are summed, not maxed, so two tags each
                                        ' scoring 1 for a type give 2. Types 3 to 6 again move
                                        ' together.
                                        resNameCheck(3) = CShort(resNameCheck(3) + name1_dbl)
                                        resNameCheck(4) = CShort(resNameCheck(4) + name1_dbl)
                                        resNameCheck(5) = CShort(resNameCheck(5) + name1_dbl)
                                        resNameCheck(6) = CShort(resNameCheck(6) + name1_dbl)
                                    Case Else
                                        resNameCheck(ii) = CShort(resNameCheck(ii) + name1_dbl)
                                End Select
                                If name1_dbl > 0 Then
                                    tempTypes.Add(ii)
                                End If
                            End If
                        Next ii
                    Else
                        For ii = 1 To 28  '月  営業日 以降を一旦除外
                            ' A TEXTAREA never scores type 9 by name.
                            If ii = 9 AndAlso targetToken.StartsWith("<TEXTAREA") Then
                                name1_dbl = 0  ' 9がまだ月に近いのでめんどくさい
                            Else
                                name1_dbl = CheckName(CShort(ii), targetTag)
                            End If
                            Select Case ii
                                Case 3, 4, 5, 6
                                    resNameCheck(3) = CShort(resNameCheck(3) + name1_dbl)
                                    resNameCheck(4) = CShort(resNameCheck(4) + name1_dbl)
                                    resNameCheck(5) = CShort(resNameCheck(5) + name1_dbl)
                                    resNameCheck(6) = CShort(resNameCheck(6) + name1_dbl)
                                Case Else
                                    resNameCheck(ii) = CShort(resNameCheck(ii) + name1_dbl)
                            End Select

                            If name1_dbl > 0 Then
                                tempTypes.Add(ii)
                            End If
                        Next ii
                    End If                  'If fSelectable Then
                End If
                ' Appended for every token, so this collection has exactly as many entries as
                ' colToken had during the loop. A type can appear twice when special and name both
                ' add it.
                colDecidedTypes.Add(tempTypes)
            Next i
        End With

        Dim fAdd As Boolean = False
        ' The office-address marker is added at the front of colToken after scoring. It therefore
        ' affects GetAllText and the next Check, not the scores just computed.
        If key1_dbl Then
            If resKeywordCheck(typeZip) > 0 Or resKeywordCheck(typePref) > 0 Or resKeywordCheck(typeCity) > 0 Or resKeywordCheck(typeApart) > 0 Then
                fAdd = True
            ElseIf resNameCheck(typeZip) > 0 Or resNameCheck(typePref) > 0 Or resNameCheck(typeCity) > 0 Or resNameCheck(typeApart) > 0 Then
                fAdd = True
            End If

            If fAdd Then
                colToken.Add("勤務先住所", , 1)
            End If

        End If
    End Sub

    ''' <summary>
    ''' Counts types for which both keyword and name scores are positive. Because types 3 to 6 share
    ''' scores, a combined hit in that group alone counts 4 and makes the block multiple.
    ''' </summary>
    Public Function IsMultiple() As Boolean
        '   与えられたブロックが，2つ以上のタイプをもっているかを確認

        Dim count As Integer, i As Integer

        For i = 1 To 28
            If (resKeywordCheck(i) > 0 And resNameCheck(i) > 0) Then
                count = count + 1
            End If
        Next i

        If count >= 2 Then
            IsMultiple = True
        Else
            IsMultiple = False
        End If
    End Function


    Public Sub Check(Optional ByVal vobjBlockPrev As clsHTMLItemBlock = Nothing)
        '   ブロックのタグから推測されるタイプを求める
        '   （NAME,キーワード,toHint）

        Dim retValue As Integer
        Dim specialValue As String
        Dim judgeName As Boolean
        Dim judgeKeyword As Boolean

        ' Order matters: name and keyword scoring clears and refills the arrays, the anti-keyword
        ' pass uses the hint text, and prvCheckAnd needs both results.
        prvCheckNameAndKeyword(vobjBlockPrev)
        prvCheckAntiKeyword()
        prvCheckAnd()

        ' The fallbacks below run only for a block in which no type has any name or keyword score.
        If HasNoKeyworkAndName() = False Then Exit Sub

        '** 追加 **//
        If HasTag Then
            If IsNothing(vobjBlockPrev) = False Then
                ' A tagged block with a hyphen in its text that follows a block with a zip keyword
                ' is taken as the zip continuation. resCheckAnd is not recomputed after these
                ' fallback assignments.
                If InstrMulti(GetAllText, "-", "－") > 0 Then
                    If vobjBlockPrev.resKeywordCheck(typeZip) > 0 Then
                        resKeywordCheck(typeZip) = 1
                        Exit Sub
                    End If
                End If
            End If
            ' A block with non-selectable tags after a pref or city block is scored as city.
            If IsNothing(vobjBlockPrev) = False AndAlso HasOnlySelectableTags() = False Then
                If vobjBlockPrev.resKeywordCheck(typeCity) > 0 OrElse vobjBlockPrev.resKeywordCheck(typePref) > 0 OrElse vobjBlockPrev.resNameCheck(typeCity) > 0 OrElse vobjBlockPrev.resNameCheck(typePref) > 0 Then
                    resKeywordCheck(typeCity) = 1
                    Exit Sub
                End If
            End If
            specialValue = GetSpecialValue()
            ' With "yeartype" both birth-year and birth-date keywords are set to 1; with
            ' "birthtype" only birth-date is set.
            If specialValue = "yeartype" Then
                resKeywordCheck(typeBirthYear) = 1
                resKeywordCheck(typeBirthDate) = 1
            ElseIf specialValue = "birthtype" Then
                resKeywordCheck(typeBirthDate) = 1
            End If
        End If


        Exit Sub
    End Sub
    ''' <summary>
    ''' Builds one text from the text tokens, with spaces removed and tokens containing "hidden"
    ''' left out, adds the hint text, and scores every type with CheckAntiKeyword. Two exceptions
    ''' then clear the tel and email anti-scores for "home or mobile" wording.
    ''' </summary>
    Public Sub prvCheckAntiKeyword()

        ' ローカル変数宣言
        Dim i, ii As Integer
        Dim targetToken As String = ""
        Dim targetTagName As String = ""                        ' タグ名
        Dim agenda As String = ""

        targetToken = ""
        agenda = ""

        Dim buf As String = ""
        Dim buf2 As String = ""

        With colToken
            For ii = 1 To .Count
                targetToken = .Item(ii)
                If targetToken.StartsWith("<") = False Then
                    ' Text tokens containing "hidden" are left out of the anti-keyword text.
                    If InStr(targetToken, "hidden") <= 0 Then
                        '   For Calc
                        buf2 = Replace(targetToken, " ", "")
                        buf2 = Replace(buf2, "　", "")
                        agenda &= buf2
                    End If
                End If
            Next ii
        End With

        If IsNothing(HintBlock) = False Then
            agenda &= " " & HintBlock.GetAllText()
        End If

        For i = 1 To 28
            resAntiKeywordCheck(i) = CShort(CheckAntiKeyword(CShort(i), agenda))
        Next i

        '携帯を自宅Tel
        agenda = agenda.ToLower
        ' Lower-casing happens after the scores are computed, so it affects only the phrase tests
        ' that follow. The tel anti-score is cleared only when 自宅, または or 又は, and 携帯 all appear.
        If resAntiKeywordCheck(typeTel) > 0 Then
            If InstrMulti(agenda, "自宅") > 0 Then
                If InstrMulti(agenda, "または", "又は") > 0 Then
                    If InstrMulti(agenda, "携帯") > 0 Then
                        resAntiKeywordCheck(typeTel) = 0
                    End If
                End If
            End If
        End If

        'NOT KEYWORD  PC / ｐｃ が含まれている場合
        'PCが見つからなかったことに＆　or　または　の中に　携帯があった場合
        If resAntiKeywordCheck(typeEmail) > 0 Then
            ' The email anti-score is cleared only when a word from Dic.PC_WORDS_C, または or 又は, and
            ' 携帯 all appear.
            If InstrMulti(agenda, Dic.PC_WORDS_C) > 0 Then
                If InstrMulti(agenda, "または", "又は") > 0 Then
                    If InstrMulti(agenda, "携帯") > 0 Then
                        resAntiKeywordCheck(typeEmail) = 0
                    End If
                End If
            End If
        End If


    End Sub
    ''' <summary>
    ''' Raises each keyword score to the hint's GetCheckKeyword value when that is higher. Types
    ''' blocked by the hint's anti-keywords come back as 0 and add nothing. prvCheckAnd then
    ''' refreshes the AND scores, and any error ends the call quietly.
    ''' </summary>
    Public Sub msubTakeHint()
        Try

            If IsNothing(HintBlock) Then Exit Sub
            Dim i As Integer
            For i = 1 To 28
                If resKeywordCheck(i) < HintBlock.GetCheckKeyword(i) Then
                    resKeywordCheck(i) = HintBlock.GetCheckKeyword(i)
                End If
            Next i
            prvCheckAnd()

        Catch exp As Exception
            Exit Sub
        End Try
    End Sub
    '------------------------------------------------------------------------------
    Public Sub prvCheckAnd()
        '   NAME and Keyword
        '   両方満たす場合は、NAMEによる推測タイプベクトルに
        '   推測類似度を加算する。
        '   （コントロールのタグのタイプに対する推測をサポートする為）

        Dim i As Integer

        For i = 1 To 28        ' 月  営業日 以降を一旦除外
            ' With a name score of 2, a keyword score of 1 and an anti score of 0 the entry
            ' becomes 1. A single nonzero anti score zeroes it.
            If resNameCheck(i) > 0 And resKeywordCheck(i) > 0 And resAntiKeywordCheck(i) = 0 Then
                resCheckAnd(i) = resKeywordCheck(i)
            Else
                resCheckAnd(i) = 0
            End If
        Next

    End Sub
    ''' <summary>
    ''' True when no type has a name or keyword score; anti-keyword scores are not considered.
    ''' </summary>
    Public Function HasNoKeyworkAndName() As Boolean
        Dim i As Integer

        For i = 1 To 28        ' 月  営業日 以降を一旦除外
            If resNameCheck(i) > 0 Then Return False
            If resKeywordCheck(i) > 0 Then Return False
        Next

        Return True


    End Function
    ''' <summary>
    ''' Meant for joining a following text block into this one. This block must have an email name
    ''' or keyword score. The next block must have a positive email keyword and zero keyword for
    ''' every other type, with the mobile-email type ignored. GetCheckKeyword is used, so the next
    ''' block's anti-keywords hide its scores.
    ''' </summary>
    Public Function AcceptNextTextBlock(ByVal vobjNextBlock As clsHTMLItemBlock) As Boolean
        '------------------------------------------------------------------------------
        ' This procedure is called when vobjNextBlock has no key words and names.
        ' Then check connected possibilities of two blocks.
        ' rule1: This block has email keyword or name, next block has email keyword only
        '
        ' 結合できる場合はTrueをかえす
        Dim j As Integer
        Dim dblkey As Integer
        Dim FDecided As Boolean = True
        If resNameCheck(typeEmail) = 0 AndAlso resKeywordCheck(typeEmail) = 0 Then Return False

        For j = 1 To 28
            Select Case j
                Case typeEmail
                    dblkey = vobjNextBlock.GetCheckKeyword(j)
                    FDecided = FDecided And (dblkey > 0)
                Case typeMobileEmail
                Case Else
                    dblkey = vobjNextBlock.GetCheckKeyword(j)
                    FDecided = FDecided And (dblkey = 0)
            End Select
        Next j

        Return FDecided

    End Function

    '------------------------------------------------------------------------------
    Public Function GetCheckAnd(ByVal typ As Integer) As Short
        ' 指定のコード＆キーワードチェックデータ
        ' 配列を返す

        ' Recieve不能時は無視 （他のModuleからのプロパティに対するエラーを無視）
        On Error Resume Next

        ' On Error Resume Next makes an index outside 0 to 28 return the default 0 instead of
        ' raising.
        Return resCheckAnd(typ)

    End Function
    '------------------------------------------------------------------------------
    Public Function GetCheckKeyword(ByVal typ As Integer) As Short
        ' 指定のコード＆キーワードチェックデータ
        ' 配列を返す

        ' Recieve不能時は無視 （他のModuleからのプロパティに対するエラーを無視）
        On Error Resume Next

        ' When an anti-keyword exists for the type, nothing is returned and the Short result is 0.
        If resAntiKeywordCheck(typ) = 0 Then
            Return resKeywordCheck(typ)
        End If

    End Function
    '------------------------------------------------------------------------------
    Public Function GetCheckName(ByVal typ As Integer) As Short
        ' 指定のコード＆キーワードチェックデータ
        ' 配列を返す

        ' Recieve不能時は無視 （他のModuleからのプロパティに対するエラーを無視）
        On Error Resume Next

        ' Same rule as GetCheckKeyword: an anti-keyword hit hides the name score as 0.
        If resAntiKeywordCheck(typ) = 0 Then
            Return resNameCheck(typ)
        End If

    End Function
    '------------------------------------------------------------------------------
    Public Function SetCheckKeyword(ByVal typ As Integer) As Short
        ' 指定のキーワードチェックデータをセットする

        ' Recieve不能時は無視 （他のModuleからのプロパティに対するエラーを無視）
        On Error Resume Next

        ' Forces the keyword score to 1 without recomputing resCheckAnd; the function result is
        ' always 0.
        resKeywordCheck(typ) = 1

    End Function
    Public Function SetCheckName(ByVal typ As Integer) As Short
        ' 指定のNAMEチェックデータをセットする

        ' Recieve不能時は無視 （他のModuleからのプロパティに対するエラーを無視）
        On Error Resume Next

        ' Forces the name score to 1; like SetCheckKeyword it returns 0 and leaves the AND scores
        ' alone.
        resNameCheck(typ) = 1

    End Function
    '------------------------------------------------------------------------------
    Public Function AndBlocks(ByRef block As clsHTMLItemBlock) As SortedList
        ' Keeps each type from block.DecidedTypes that this block also has by name or keyword with
        ' no anti-keyword. For types other than 3 to 6, when both blocks have a tag, their first
        ' tags must also agree in element name and type attribute. Keys are strings, so the
        ' SortedList orders "10" before "2". A repeated type raises, as SortedList rejects
        ' duplicate keys.
        Dim i As Integer
        Dim targetCodeID As Integer
        Dim adjustFlag As Boolean
        Dim colTypes As New SortedList
        Dim tagFound, rettagFound As Boolean
        Dim radioType, rtradioType As String
        Dim tagname, rettagname As String
        Dim fAdjust As Boolean

        tagname = "" : rettagname = ""
        radioType = "" : rtradioType = ""

        ' Mine
        For i = 1 To block.DecidedTypes.Count
            adjustFlag = False
            targetCodeID = block.DecidedTypes(i)
            ' あれば変更したい所だけど
            If (resNameCheck(targetCodeID) > 0 Or resKeywordCheck(targetCodeID) > 0) And resAntiKeywordCheck(targetCodeID) = 0 Then
                adjustFlag = True

                Select Case targetCodeID
                    Case 3, 4, 5, 6
                        ' Types 3 to 6 skip the tag comparison and are kept on the score test
                        ' alone.
                        GoTo AddOne
                    Case Else
                End Select

                tagFound = GetFirstTagType(tagname, radioType)
                ' rettagFound is True only when both blocks have a tag. If either has none, the
                ' comparison is skipped and the type is kept.
                rettagFound = tagFound And block.GetFirstTagType(rettagname, rtradioType)

                If rettagFound AndAlso (tagname <> rettagname Or radioType <> rtradioType) Then

                    adjustFlag = False
                End If
            End If
AddOne:
            If adjustFlag Then
                colTypes.Add(CStr(targetCodeID), targetCodeID)
            End If
        Next

        AndBlocks = colTypes

    End Function
    ''' <summary>
    ''' Fills tag and typ from the first tag and returns True. With no tag, the ByRef arguments keep
    ''' their incoming values and the result is False.
    ''' </summary>
    Public Function GetFirstTagType(ByRef tag As String, ByRef typ As String) As Boolean
        Dim i As Integer
        Dim targetToken As String = ""

        With colToken
            For i = 1 To .Count
                targetToken = .Item(i)
                If targetToken.StartsWith("<") Then
                    tag = GetTagValue(targetToken, "")
                    typ = GetTagValue(targetToken, "type")
                    GetFirstTagType = True
                    Exit For
                End If
            Next
        End With

    End Function
    ''' <summary>
    ''' Same as GetFirstTagType but scanning from the last token backward.
    ''' </summary>
    Public Function GetLastTagType(ByRef tag As String, ByRef typ As String) As Boolean

        Dim i As Integer
        Dim targetToken As String = ""

        With colToken
            For i = .Count To 1 Step -1
                targetToken = .Item(i)
                If targetToken.StartsWith("<") Then
                    tag = GetTagValue(targetToken, "")
                    typ = GetTagValue(targetToken, "type")
                    GetLastTagType = True
                    Exit For
                End If
            Next
        End With

    End Function
    ''' <summary>
    ''' Counts tokens that start with "&lt;"; text and markers are not counted.
    ''' </summary>
    Public Function GetNumTags()
        Dim i As Integer
        Dim targetToken As String

        GetNumTags = 0

        With colToken
            For i = 1 To .Count
                targetToken = .Item(i)
                If targetToken.StartsWith("<") Then
                    GetNumTags = GetNumTags + 1
                End If
            Next
        End With

    End Function
    ''' <summary>
    ''' Splits the block at the first text token whose type list shares no type with the previous
    ''' typed text token. It only runs when some keyword score exists, and it uses colDecidedTypes
    ''' from the last scoring pass. Both blocks are re-checked after the split.
    ''' </summary>
    Public Function Adjust2() As clsHTMLItemBlock
        '   Block内で異なる種類のtagが出現したら、そこで２つのBlockに
        '   分割する。

        Dim i As Integer
        Dim newBlock As clsHTMLItemBlock
        Dim firstTypeFound As Boolean
        Dim hasKeyword As Integer
        Dim prevTypes As Collection
        Dim targetToken As String = ""
        Dim diffTypes As Collection
        Dim diffIdx As Integer

        ' With Resume Next, an error skips only the failing statement and the scan goes on.
        On Error Resume Next

        'キーワードがないblockはAdjust2しない
        'Blockにキーワードがついているか
        hasKeyword = 0
        For i = 1 To 28
            If resKeywordCheck(i) > 0 Then hasKeyword = hasKeyword + 1
        Next

        If hasKeyword = 0 Then Exit Function

        '------------------------------------------------------------
        HasText = False
        HasTag = False


        diffIdx = -1
        diffTypes = Nothing
        For i = 1 To colToken.Count
            targetToken = colToken.Item(i)
            If targetToken.StartsWith("<") = False Then
                If diffTypes Is Nothing Then
                    If i <= colDecidedTypes.Count Then
                        diffTypes = colDecidedTypes.Item(i)
                    End If
                Else
                    prevTypes = Nothing
                    If i <= colDecidedTypes.Count Then
                        prevTypes = colDecidedTypes.Item(i)
                    End If
                    ' Text tokens with an empty type list, such as "$CR$", are skipped and do not
                    ' replace the reference. For "お名前" {1}, <INPUT>, "$CR$" {}, "電話" {7}, the
                    ' split lands at position 4.
                    If IsNothing(prevTypes) OrElse prevTypes.Count > 0 Then
                        If IsSameType(diffTypes, prevTypes) = False Then
                            diffIdx = i
                            Exit For
                        End If
                        diffTypes = Nothing
                        If i <= colDecidedTypes.Count Then
                            diffTypes = colDecidedTypes.Item(i)
                        End If
                    End If

                End If
                ' The loop stops at the split point, so the recounted flags cover exactly the
                ' tokens that stay in this block.
                HasText = True
            Else
                HasTag = True
            End If
        Next

        If diffIdx = -1 Then Exit Function

        newBlock = New clsHTMLItemBlock(Parent)

        '   New Block作成、 DiffIdx以降のtokenを移す
        Do While colToken.Count >= diffIdx
            newBlock.AddToken(CStr(colToken.Item(diffIdx)))
            colToken.Remove(diffIdx)
        Loop

        Check()
        newBlock.Check()

        Adjust2 = newBlock
        Exit Function

    End Function
    ''' <summary>
    ''' Types count as the same when equal, or when both lie in the group 10 to 12.
    ''' </summary>
    Private Function IsSame(ByRef type1 As Integer, ByRef type2 As Integer) As Boolean
        IsSame = False
        If type1 = type2 Then
            IsSame = True
        Else
            Select Case type1
                Case 10, 11, 12
                    If type2 = 10 Or type2 = 11 Or type2 = 12 Then
                        IsSame = True
                    End If
            End Select
        End If
    End Function
    '----------------------------------------------------------------------------------
    Private Function IsSameType(ByRef col1 As Collection, ByRef col2 As Collection) As Boolean
        ' 同じタイプを含む場合にTrue
        ' 同じでない場合Falseを返す
        Dim i As Integer
        ' Either collection being Nothing or empty counts as the same. A single entry matches any
        ' IsSame partner in the other collection, and two lists with several entries match on any
        ' pair. The default is False.
        Dim ii As Integer

        If col1 Is Nothing Or col2 Is Nothing Then
            '一度でもセットされていない場合とりあえず同じだとする
            IsSameType = True
            Exit Function
        End If

        If col1.Count = 1 And col2.Count = 1 Then
            If IsSame(col1.Item(1), col2.Item(1)) = True Then IsSameType = True Else IsSameType = False
        ElseIf col1.Count = 1 And col2.Count > 1 Then
            For i = 1 To col2.Count
                If IsSame(col1.Item(1), col2.Item(i)) = True Then IsSameType = True
            Next
        ElseIf col1.Count > 1 And col2.Count = 1 Then
            For i = 1 To col1.Count
                If IsSame(col2.Item(1), col1.Item(i)) = True Then IsSameType = True
            Next
        ElseIf col1.Count = 0 Or col2.Count = 0 Then

            '一度でもセットされていない場合とりあえず同じだとする
            IsSameType = True
        ElseIf col1.Count > 1 Or col2.Count > 1 Then
            For i = 1 To col1.Count
                For ii = 1 To col2.Count
                    If IsSame(col1.Item(i), col2.Item(ii)) = True Then IsSameType = True
                Next
            Next
        End If

        Exit Function

    End Function
    '----------------------------------------------------------------------------------
    Public Function HasSpecial(ByRef Value As String) As Boolean
        ' Blockの中に、special属性のtagがあればTrueをかえします
        Dim i As Integer
        ' An empty Value matches any tag with a non-empty special; otherwise special must equal
        ' Value exactly.
        Dim targetToken As String = ""

        With colToken
            For i = 1 To .Count
                targetToken = .Item(i)
                If targetToken.StartsWith("<") Then
                    If Value = "" Then
                        If GetTagValue(targetToken, "special") <> "" Then
                            HasSpecial = True
                            Exit For
                        End If
                    Else
                        If GetTagValue(targetToken, "special") = Value Then
                            HasSpecial = True
                            Exit For
                        End If
                    End If
                End If
            Next
        End With
    End Function
    ''' <summary>
    ''' Returns the first radio tag whose label holds 男 or 女 for "sextype", or 大正, 昭和 or 平成 for
    ''' "yeartype". Any other vstrSpecial, or no match, gives "".
    ''' </summary>
    Public Function GetRadioType(ByVal vstrSpecial As String) As String
        ' 各ラジオボタンに続く文字列を検索し、
        ' 性別　などの指定キーがあれば、そのタグを返す

        Dim i, ii As Integer
        Dim hLabel As HTMLLabel
        Dim targetToken, tagID, labeltext As String
        targetToken = "" : tagID = "" : labeltext = ""

        With colToken
            For i = 1 To .Count
                targetToken = .Item(i)
                If targetToken.StartsWith("<INPUT") Then
                    If GetTagValue(targetToken, "type") = "radio" Then
                        tagID = GetTagValue(targetToken, "id")
                        If Parent.HTMLLabels.ContainsKey(tagID) Then
                            hLabel = Parent.HTMLLabels.Item(tagID)
                            labeltext = hLabel.ToString
                            If vstrSpecial = "sextype" Then
                                If InstrMulti(labeltext, "男", "女") > 0 Then
                                    Return targetToken
                                End If
                            End If
                            If vstrSpecial = "yeartype" Then
                                If InstrMulti(labeltext, "大正", "昭和", "平成") > 0 Then
                                    Return targetToken
                                End If
                            End If
                        End If
                    End If
                End If
            Next
        End With
        Return ""

    End Function
    ''' <summary>
    ''' Returns the whole tag token rather than a flag, using the same matching as HasSpecial; no
    ''' match gives "".
    ''' </summary>
    Public Function GetSpecial(ByRef Value As String) As String
        Dim i As Integer
        Dim targetToken As String = ""

        With colToken
            For i = 1 To .Count
                targetToken = .Item(i)
                If targetToken.StartsWith("<") Then
                    If Value = "" Then
                        If GetTagValue(targetToken, "special") <> "" Then
                            Return targetToken
                        End If
                    Else
                        If GetTagValue(targetToken, "special") = Value Then
                            Return targetToken
                        End If
                    End If
                End If
            Next
        End With
        Return ""
    End Function
    ''' <summary>
    ''' Returns the special value of the first tag that has one, or "" when no tag has one.
    ''' </summary>
    Public Function GetSpecialValue() As String
        Dim i As Integer
        Dim targetToken As String = ""
        Dim targetSpecial As String = ""

        With colToken
            For i = 1 To .Count
                targetToken = .Item(i)
                If targetToken.StartsWith("<") Then
                    targetSpecial = GetTagValue(targetToken, "special")
                    If targetSpecial <> "" Then
                        Return targetSpecial
                    End If
                End If
            Next
        End With
        Return ""

    End Function
    ''' <summary>
    ''' Returns the name attribute of the first tag matched as in HasSpecial. With no match the
    ''' String result is Nothing.
    ''' </summary>
    Public Function GetSpecialTagName(ByRef Value As String) As String
        Dim i As Integer
        Dim targetToken As String = ""
        With colToken
            For i = 1 To .Count
                targetToken = .Item(i)
                If targetToken.StartsWith("<") Then
                    If Value = "" Then
                        If GetTagValue(targetToken, "special") <> "" Then
                            Return GetTagValue(targetToken, "name")
                        End If
                    Else
                        If GetTagValue(targetToken, "special") = Value Then
                            Return GetTagValue(targetToken, "name")
                        End If
                    End If
                End If
            Next
        End With
    End Function
    ''' <summary>
    ''' In selectable mode every tag's name is added, except a repeat of the name just added when
    ''' that name is registered in Parent.HTMLRadioes. Radio sex, radio sex, select pref gives
    ''' "sex", "pref". Otherwise only the names of non-selectable tags are added.
    ''' </summary>
    Public Sub CollectTags(ByRef col As Collection, Optional ByRef selectable As Boolean = False)

        Dim i As Integer
        Dim targetToken As String = ""
        Dim targetName As String = ""
        Dim prevName As String = ""

        With colToken
            For i = 1 To .Count
                targetToken = .Item(i)
                If targetToken.StartsWith("<") Then
                    If selectable Then
                        targetName = GetTagValue(targetToken, "name")
                        If targetName <> prevName OrElse Parent.HTMLRadioes.ContainsKey(targetName) = False Then
                            col.Add(targetName)
                        End If
                        prevName = targetName
                    Else
                        If IsSelectableTag(targetToken) = False Then
                            col.Add(GetTagValue(targetToken, "name"))
                        End If
                    End If
                End If
            Next
        End With
    End Sub
    ''' <summary>
    ''' Adds orgnm values that begin with "ab0", in token order.
    ''' </summary>
    Public Sub CollectConventionTags(ByRef col As Collection)
        ' orgnmがab0で始まる要素を集める

        Dim i As Integer
        Dim targetToken As String = ""
        Dim Name As String = ""

        With colToken
            For i = 1 To .Count
                targetToken = .Item(i)
                If targetToken.StartsWith("<") Then
                    Name = GetTagValue(targetToken, "orgnm")
                    If Name.StartsWith("ab0") Then
                        col.Add(Name)
                    End If
                End If
            Next
        End With

    End Sub

    ''' <summary>
    ''' The first token after the first tag decides the result. Another tag, text containing 例, or
    ''' plain text gives False; text containing @ or ＠ gives True.
    ''' </summary>
    Public Function IsEmailNameAndDomain() As Boolean
        ' EMAILタイプで、名前＆"@"の書いてある部分にとして使えるか
        ' TRのエアーリアスで２行になった場合、妥当性を考えるために使用

        ' ローカル変数宣言
        Dim i As Integer
        Dim targetToken As String = ""
        Dim buf As String = ""
        Dim tagFound As Boolean
        Dim labelFound As Boolean


        buf = ""
        tagFound = False
        labelFound = False


        For i = 1 To colToken.Count
            targetToken = colToken.Item(i)
            If targetToken.StartsWith("<") Then
                If tagFound Then
                    '2度目のtag
                    Return False
                End If
                tagFound = True
            Else
                If tagFound Then
                    If InstrMulti(targetToken, "例") > 0 Then
                        Return False
                    End If
                    If InstrMulti(targetToken, "@", "＠") > 0 Then
                        Return True
                    End If
                    Return False
                End If
            End If
        Next

        Return False
    End Function
    Public Function EmailConfirm() As Boolean

        '＊メール再入力チェックルーチン＊
        'あり：「TRUE」　「FALSE」を返す
        Dim i As Integer
        Dim targetToken As String
        Dim prevToken As String
        Dim targetStr As String


        Dim allText As String = GetAllText()

        ' Any confirmation word from Dic.CONFIRM_WORDS_C in the block's text gives True at once.
        If InstrMulti(allText, Dic.CONFIRM_WORDS_C) > 0 Then
            Return True
        End If

        targetToken = ""


        'タグのあるところまでスキップ
        For i = 1 To colToken.Count
            targetToken = colToken.Item(i)
            If targetToken.StartsWith("<") Then
                If Not IsSelectableTag(targetToken) Then
                    Exit For
                End If
            End If
        Next

        '次のタグまでの文字列を集める
        targetStr = ""
        For i = i + 1 To colToken.Count
            targetToken = colToken.Item(i)
            If targetToken.StartsWith("<") Then
                Exit For
            Else
                targetStr &= targetToken
            End If
        Next

        If InstrMulti(targetStr, "@", "＠") > 0 Then
            Return False
        Else
            Return False
        End If
    End Function
    ''' <summary>
    ''' Needs a confirmation word. With one tag the result is True, with none or three or more it is
    ''' False. With exactly two tags it is True only when the text between them contains @ or ＠.
    ''' </summary>
    Public Function HasOnlyEmailConfirm() As Boolean
        'ブロックがメールの再入力がなければFALSE

        '再入力のキーワードがあり、テキストボックスが１つならTRUE
        Dim i As Integer
        Dim targetToken As String
        Dim targetStr As String
        Dim tagCount As Long


        Dim allText As String = GetAllText()

        If InstrMulti(allText, Dic.CONFIRM_WORDS_C) <= 0 Then
            Return False
        End If

        targetToken = ""

        '３入力フォーム以上ならFALSE
        tagCount = GetNumTags()
        If tagCount <= 0 Then Return False
        If tagCount = 1 Then Return True
        If tagCount >= 3 Then Return False

        'タグのあるところまでスキップ
        For i = 1 To colToken.Count
            targetToken = colToken.Item(i)
            If targetToken.StartsWith("<") Then
                Exit For
            End If
        Next

        '次のタグまでの文字列を集める
        targetStr = ""
        ' The loop variable still holds the first tag's position, so collection starts at the
        ' token right after it and stops at the second tag.
        For i = i + 1 To colToken.Count
            targetToken = colToken.Item(i)
            If targetToken.StartsWith("<") Then
                Exit For
            Else
                targetStr &= targetToken
            End If
        Next

        If InstrMulti(targetStr, "@", "＠") > 0 Then
            Return True
        Else
            Return False
        End If
    End Function
    ''' <summary>
    ''' Assigns birth-date result strings to the block's tags, matching them in order against
    ''' coltags. Text tokens advance a phase from year to month to day when they contain 年, 月 or 日.
    ''' Extra boxes within a phase restart the numbering, and an example can add a zero-pad suffix.
    ''' A collection is returned only when year, month and day each got a box; otherwise, or on
    ''' error, the result is Nothing.
    ''' </summary>
    Public Function DecideBirthDate(ByRef coltags As Collection) As Collection
        ' ①BIRTHYEAR　②BIRTHMONTH　③BIRTHDAY　のパターンをさがす
        ' 例等をみる必要がある

        Dim curColl As New Collection
        Dim strBuf As String = ""  'validateがとるバッファ
        Dim prevStr As String
        Dim countyear As Integer
        Dim countmonth As Integer
        Dim countday As Integer
        Dim i, j, k As Integer  ' ブロック内のinputカウンタ
        Dim foundYear As Boolean    ' 「年」の文字が見つかればTrue
        Dim foundMonth As Boolean   ' 「月」の文字が見つかればTrue
        Dim foundDay As Boolean     ' 「日」の文字が見つかればTrue
        Dim age19xx As Boolean      ' YYYY(1954) を検出した場合TRUE
        Dim ageage As Boolean       ' 歳を検出した場合TRUE
        Dim foundAGE As Boolean
        Dim exampleText As String
        Dim cnt1, cnt2, cnt3 As Long
        Dim strMonth As String
        Dim strDay As String
        Dim zeropad As String

        On Error GoTo ErrDecideBirthDate

        foundMonth = False
        foundDay = False
        foundYear = False
        age19xx = False
        ageage = False
        foundAGE = False
        i = 1

        If HasExample() Then
            exampleText = mstrCutExample(GetAllText())

            cnt1 = InStr(exampleText, "年")
            cnt2 = InStr(exampleText, "月")
            cnt3 = InStr(exampleText, "日")

            ' Zero-padding is detected from the example. For "1980年01月05日" the month "01" is two
            ' characters with a leading 0, so the suffix is "_ZEROPAD". When no pattern applies,
            ' zeropad stays Nothing, which joins as empty text.
            If cnt1 > 0 AndAlso cnt2 > cnt1 AndAlso cnt3 > cnt2 Then
                strMonth = Mid(exampleText, cnt1 + 1, cnt2 - cnt1 - 1).Trim()
                strDay = ""
                If strMonth.Length = 2 AndAlso strMonth.StartsWith("0") AndAlso IsNumeric(Right(strMonth, 1)) Then
                    zeropad = "_ZEROPAD"
                Else
                    strMonth = ""
                    strDay = Mid(exampleText, cnt2 + 1, cnt3 - cnt2 - 1).Trim()
                    If strMonth.Length = 2 AndAlso strMonth.StartsWith("0") AndAlso IsNumeric(Right(strMonth, 1)) Then
                        zeropad = "_ZEROPAD"
                    ElseIf strDay.Length = 2 AndAlso strDay.StartsWith("0") AndAlso IsNumeric(Right(strDay, 1)) Then
                        zeropad = "_ZEROPAD"
                    Else
                        zeropad = ""
                    End If
                End If
            End If
        End If

        For j = 1 To colToken.Count
            ' ブロック中のtokenをチェック
            strBuf = colToken.Item(j)
            If strBuf.StartsWith("<") Then
                ' Each tag consumes one coltags entry whether or not its name matches, so
                ' positions stay aligned. Tags beyond the end of coltags are ignored.
                If i <= coltags.Count Then
                    If GetTagValue(strBuf, "name") = coltags.Item(i) Then   ' タグのnameがタグ一覧に対応している場合

                        If foundYear = False Then
                            ' 生年月日の入力ボックスの「年」までみつかってない

                            ' 生年（西暦）をカウント
                            countyear += 1

                            ' One year box gives BIRTHYEAR, or BIRTHYEAR34 when "19" appeared in
                            ' non-example text first. Two boxes rebuild the list as
                            ' "=BIRTHYEARCNT21" and "=BIRTHYEARCNT22".
                            Select Case countyear
                                Case 1
                                    '*年齢19xx有無を検索
                                    If age19xx Then
                                        curColl.Add("=BIRTHYEAR34")
                                    Else
                                        curColl.Add("=BIRTHYEAR")
                                    End If
                                Case Else
                                    'カウントし直し
                                    curColl = New Collection
                                    For k = 1 To countyear
                                        curColl.Add("=BIRTHYEARCNT" & countyear & k)
                                    Next
                            End Select
                        ElseIf foundYear And foundMonth = False Then

                            ' 「年」まではみつかったけど「月」までみつかってない

                            ' 誕生月をカウント
                            countmonth += 1

                            ' A second month box replaces the single entry with BIRTHMONTH1 and
                            ' BIRTHMONTH2. A third box adds nothing.
                            Select Case countmonth
                                Case 1
                                    curColl.Add("=" & "BIRTHMONTH" & zeropad)
                                Case 2
                                    ' カウントし直し
                                    curColl.Remove(curColl.Count)
                                    curColl.Add("=BIRTHMONTH1")
                                    curColl.Add("=BIRTHMONTH2")
                            End Select

                        ElseIf foundMonth And foundDay = False Then
                            ' 誕生日をカウント
                            countday += 1

                            ' Day boxes follow the same rule, giving BIRTHDAY1 and BIRTHDAY2 when
                            ' there are two.
                            Select Case countday
                                Case 1
                                    If foundMonth Then
                                        curColl.Add("=BIRTHDAY" & zeropad)
                                    End If
                                Case 2
                                    ' カウントし直し
                                    curColl.Remove(curColl.Count)
                                    curColl.Add("=BIRTHDAY1")
                                    curColl.Add("=BIRTHDAY2")
                            End Select

                        ElseIf foundDay Then
                            ' Any box after the day text is treated as an age field.
                            ageage = True
                            foundAGE = True
                        End If
                    End If
                    i += 1
                Else
                    'テンプレートで該当項目が存在しない場合
                End If
            Else
                strBuf = Replace(strBuf, "$CR$", "")

                ' 成年 and 青年 are removed so that their 年 does not count as the year marker.
                strBuf = strBuf.Replace("成年", "")
                strBuf = strBuf.Replace("青年", "")
                ' Text that becomes empty, such as a pure $CR$, skips the phase checks.
                If strBuf = "" Then GoTo Ok
                If InstrMulti(strBuf, "19", "１９") > 0 Then
                    If InstrMulti(strBuf, "例") <= 0 Then
                        If foundYear = False Then
                            age19xx = True
                        End If
                    End If
                End If

                ' For "生年月日", <y>, "年", <m>, "月", <d>, "日", the first text holds both 年 and 月 and
                ' advances nothing. The boxes then receive BIRTHYEAR, BIRTHMONTH and BIRTHDAY in
                ' turn.
                If InStr(strBuf, "年") > 0 And InStr(strBuf, "月") <= 0 Then
                    foundYear = True
                    ' 生年月日入力ボックスの「年」までみつけた
                ElseIf foundYear And InStr(strBuf, "月") > 0 And InStr(strBuf, "年") <= 0 Then
                    foundMonth = True
                    ' 生年月日入力ボックスの「月」までみつけた
                ElseIf foundMonth And InStr(strBuf, "日") > 0 And InStr(strBuf, "月") <= 0 Then

                    foundDay = True

                    ' 生年月日入力ボックスの「日」までみつけた
                ElseIf foundDay And InstrMulti(strBuf, "歳", "才") > 0 Then
                    ageage = True  '年齢　Nを年齢(N)として取得
                End If
            End If
Ok:
        Next j

        ' When an age box was seen, it gets AGE, or AGE1 and AGE2 when the day phase counted two
        ' boxes.
        If foundAGE And ageage Then
            ' 年齢が存在する（例　NN歳）
            If countday = 2 Then
                curColl.Add("=AGE1")
                curColl.Add("=AGE2")
            Else
                ' テキスト１つに完結した場合１フィールドわりあてる
                curColl.Add("=AGE")
            End If
        End If
        If countyear > 0 And countmonth > 0 And countday > 0 Then
            Return curColl
        End If
        Return Nothing
' An error jumps past the returns and the function ends with Nothing.
ErrDecideBirthDate:
    End Function
    ''' <summary>
    ''' True when some text token contains "19" or "１９" but not 例; otherwise the default False.
    ''' </summary>
    Public Function Check19() As Boolean
        Dim j As Integer
        Dim keyword1, keyword2 As Long
        Dim buf As String = ""

        For j = 1 To colToken.Count
            ' ブロック中のtokenをチェック
            buf = colToken.Item(j)
            If buf.StartsWith("<") = False Then
                buf = Replace(buf, "$CR$", "")

                keyword1 = InstrMulti(buf, "19", "１９")
                keyword2 = InstrMulti(buf, "例")

                If keyword1 > 0 And keyword2 <= 0 Then
                    Return True
                End If
            End If
        Next j

    End Function
    ''' <summary>
    ''' Looks only at text tokens with $CR$ removed, and returns True on the first token in which
    ''' InstrMulti finds any of s1 to s6. Otherwise the default False.
    ''' </summary>
    Public Function gblnSearchString(ByVal s1 As String, Optional ByVal s2 As String = "", Optional ByVal s3 As String = "", Optional ByVal s4 As String = "", Optional ByVal s5 As String = "", Optional ByVal s6 As String = "") As Boolean
        '''''''''''''''''''''''''''''''''''''''''''''''''''
        ' Function: gblnSearchString
        ' Summary : 引数　s1 - s6　と対象文字列を比較し、一致した場合Trueをかえす
        '
        ' Returns : Boolean =True 　一致　：　False 不一致等　場合
        '
        ''''''''''''''''''''''''''''''''''''''''''''''''''
        Dim i As Integer
        Dim targetToken As String = ""

        With colToken
            For i = 1 To .Count
                targetToken = .Item(i)
                If targetToken.StartsWith("<") = False Then
                    targetToken = Replace(targetToken, "$CR$", "")

                    If InstrMulti(targetToken, s1, s2, s3, s4, s5, s6) > 0 Then
                        Return True
                    End If
                End If
            Next i
        End With
    End Function

    ''' <summary>
    ''' True when, after exactly one tag, a short text token of 3 characters or fewer contains a
    ''' hyphen, as in &lt;INPUT size=3&gt;, "-", &lt;INPUT size=4&gt;. It is also True when both
    ''' sizes are 10 or less and the second is at most 1.5 times the first, for example 3 and 4. A
    ''' missing size counts as 20, a later third tag overwrites the second size, and with a single
    ''' small tag the second size stays 0 and passes.
    ''' </summary>
    Public Function Is2Zip() As Boolean
        ' 郵便番号
        ' Blockに存在するtext入力ボックスが2つ以上なら　Trueをかえします
        ' 郵便番号を検索する為、　-　の後にinputタグが来ている
        Dim i As Integer
        Dim targetToken As String = ""
        Dim HYPHENpoint As Integer
        Dim firstLengthpoint As Integer
        Dim secondLengthpoint As Integer
        Dim firstLength As Integer
        Dim secondLength As Integer

        With colToken
            For i = 1 To .Count
                targetToken = .Item(i)
                If targetToken.StartsWith("<") Then
                    If firstLengthpoint = 0 Then
                        firstLengthpoint = i
                        firstLength = Val(GetTagValue(targetToken, "size"))
                        If firstLength = 0 Then firstLength = 20    ' 大きさの指定がない場合
                    Else
                        secondLengthpoint = i
                        secondLength = Val(GetTagValue(targetToken, "size"))
                        If secondLength = 0 Then secondLength = 20    ' 大きさの指定がない場合
                    End If
                Else
                    targetToken = Replace(targetToken, "$CR$", "")
                    targetToken = RemoveSpaces(targetToken)
                    If firstLengthpoint > 0 And secondLengthpoint = 0 And _
                        InstrMulti(targetToken, "-", "－", "―", "ー") > 0 And Len(targetToken) <= 3 Then
                        '　ひとつの入力ボックスがみつかった場合にのみ行う

                        Return True
                    End If
                End If
            Next
        End With

        '<input size=3> <input size=4>  のような小さい入力ボックスの組
        If firstLength <= 10 And secondLength <= 10 AndAlso _
            secondLength <= firstLength * 1.5 Then
            Return True
        End If


    End Function
    ''' <summary>
    ''' True when the first non-SELECT tag has a size above 20. A missing size counts as exactly 20
    ''' and gives False.
    ''' </summary>
    Public Function IsZipAndCity() As Boolean
        '   Block中の最初の入力ボックス(SELECT以外)が大きい場合
        '   Trueをかえします

        Dim i As Integer
        Dim targetToken As String = ""
        Dim firstLengthpoint As Integer
        Dim firstLength As Integer

        With colToken
            For i = 1 To .Count
                targetToken = .Item(i)
                If targetToken.StartsWith("<") AndAlso firstLengthpoint = 0 And _
                    (GetTagValue(targetToken, "") <> "SELECT") Then
                    firstLengthpoint = i
                    firstLength = Val(GetTagValue(targetToken, "size"))
                    If firstLength = 0 Then firstLength = 20    ' 大きさの指定がない場合
                    Exit For
                End If
            Next
        End With

        If firstLength > 20 Then Return True

    End Function
    Public Function IsZipNoHaifun() As Boolean
        ' Same result as HasNoHyphen.
        IsZipNoHaifun = HasNoHyphen()
    End Function

    ''' <summary>
    ''' Checks four rules in turn. A hyphen word followed by a negation word, as in "ハイフンなし", gives
    ''' True. A 7-character or 7-digit phrase also gives True. Otherwise the example decides: no
    ''' example gives False, an example without "-" gives True, and an example with "-" needs an
    ''' arrow followed by exactly seven digits.
    ''' </summary>
    Public Function HasNoHyphen() As Boolean
        '   Block中にHYPHENがないinputと書かれている場合
        '   Trueをかえします

        Dim hyphenPos As Long
        Dim noPos As Long
        Dim allText As String
        Dim noHyphenLen As Integer
        Dim arrowPos As Long
        Dim zipStr As String

        allText = GetAllText()
        If IsNothing(HintBlock) = False Then
            allText &= " " & HintBlock.GetAllText
        End If

        hyphenPos = InstrMulti(allText, "ハイフン", "ﾊｲﾌﾝ", "「－」", "「-」")
        noPos = InstrMulti(allText, "なし", "無", "除", "ナシ", "入れない", "いれない", "入れず", "いれず", "抜き", "記入しない")
        If hyphenPos > 0 And noPos > hyphenPos Then
            Return True
        End If

        ' The forms "７", "10" and "１０" are all turned into "7", so "10桁" matches the 7-digit
        ' phrase as well.
        allText = allText.Replace("７", "7")
        allText = allText.Replace("10", "7")
        allText = allText.Replace("１０", "7")
        noHyphenLen = InstrMulti(allText, "7文字", "7桁", "7ケタ")

        If noHyphenLen <> 0 Then Return True

        zipStr = ""
        '*例の解析**
        allText = mstrCutExample(allText)
        If allText = "" Then Return False
        ' 例がある場合は例から取ってくる
        If InStr(allText, "-") > 0 Then
            arrowPos = InStr(allText, "→")
            ' For "例123-4567→1234567" the arrow sits at 9 of 16 characters. Since 9+7=16,
            ' "1234567" is tested and is numeric, so the result is True.
            If arrowPos > 0 AndAlso allText.Length = arrowPos + 7 Then
                zipStr = Mid(allText, arrowPos + 1)
                HasNoHyphen = IsNumeric(zipStr)
            Else
                Return False
            End If
        Else
            Return True
        End If


    End Function
    ''' <summary>
    ''' Normalises the no-space wording before matching, so "スペースを入れずに" becomes "空白入れない" and returns
    ''' True. Without such wording the result comes from mblnNoSpaceExample, with False as the
    ''' default.
    ''' </summary>
    Public Function RequiredNoSpace() As Boolean
        ' 文字列中に間隔をあけるべきでない文字列または、
        ' あけてはいけないと書かれた場合　Trueをかえします
        ' ローカル変数宣言
        Dim allText As String = ""
        Dim dblNoSpace As Integer
        '''''''''

        allText = GetAllText()
        allText = allText.Replace("スペース", "空白")
        allText = allText.Replace("ｽﾍﾟｰｽ", "空白")
        allText = allText.Replace("いれずに", "入れない")
        allText = allText.Replace("入れずに", "入れない")
        allText = allText.Replace("は入れない", "入れない")
        allText = allText.Replace("を入れない", "入れない")

        dblNoSpace = InstrMulti(allText, "空白入れない", "空白なし", "空白はなし", "間を詰", "間は詰")

        If dblNoSpace <> 0 Then
            Return True
        End If


        If mblnNoSpaceExample() Then
            Return True
        End If
    End Function
    ''' <summary>
    ''' True when the first tag's size is at most the second's divided by 3 using integer division;
    ''' sizes 7 and 30 give 7 &lt;= 10. A missing size counts as 20. With no tags both stay 0 and
    ''' the result is True.
    ''' </summary>
    Public Function IsZipAndOther() As Boolean
        Dim i As Integer
        Dim targetToken As String = ""
        Dim firstLengthpoint, secondLengthPoint, firstLength, secondLength As Integer

        With colToken
            For i = 1 To .Count
                targetToken = .Item(i)
                If targetToken.StartsWith("<") Then
                    If firstLengthpoint = 0 Then
                        firstLengthpoint = i
                        firstLength = Val(GetTagValue(targetToken, "size"))
                        If firstLength = 0 Then firstLength = 20    ' 大きさの指定がない場合
                    ElseIf secondLengthPoint = 0 Then
                        secondLengthPoint = i
                        secondLength = Val(GetTagValue(targetToken, "size"))
                        If secondLength = 0 Then secondLength = 20    ' 大きさの指定がない場合
                    End If

                End If
            Next
        End With

        If firstLength <= secondLength \ 3 Then
            Return True
        End If
    End Function
    ''' <summary>
    ''' Matches vstrTag as a substring anywhere in the tag text, attributes included.
    ''' </summary>
    Public Function HasThisTagName(ByVal vstrTag As String) As Boolean
        ' Blockにvstrtagを含むタグがあればTrueをかえします
        Dim i As Integer
        Dim targetToken As String = ""
        Dim targetTagName As String = ""

        With colToken
            For i = 1 To .Count
                targetToken = .Item(i)
                If targetToken.StartsWith("<") Then
                    If InStr(targetToken, vstrTag) <> 0 Then
                        Return True
                    End If
                End If
            Next

        End With

        Return False

    End Function
    ''' <summary>
    ''' True when, after the first tag and before a second one, a text token of 3 characters or
    ''' fewer contains a hyphen or closing parenthesis, as in &lt;INPUT&gt;, "-", &lt;INPUT&gt;.
    ''' Otherwise the default False.
    ''' </summary>
    Public Function Is2Tel() As Boolean
        ' Blockに存在するtelボックスが2つ以上なら　Trueをかえします
        ' 電話番号を検索する為、　-)　の後にinputタグが来ている
        Dim i As Integer
        Dim targetToken As String = ""
        Dim firstpoint, secondpoint As Integer

        With colToken
            For i = 1 To .Count
                targetToken = .Item(i)
                If targetToken.StartsWith("<") Then
                    If firstpoint = 0 Then
                        firstpoint = i
                    Else
                        secondpoint = i
                    End If

                Else
                    targetToken = Replace(targetToken, "$CR$", "")
                    targetToken = RemoveSpaces(targetToken)
                    If firstpoint > 0 And secondpoint = 0 And _
                        InstrMulti(targetToken, "-", "－", ")", "）") > 0 And Len(targetToken) <= 3 Then
                        ' ひとつのtagがみつかった場合にのみ行う
                        Return True
                    End If
                End If
            Next
        End With


    End Function
    ''' <summary>
    ''' Ignores tags with the pref or date-related special values. Long text of three or more
    ''' characters, or 歳 or 才, between the first and second counted tags gives False. Otherwise the
    ''' result is True when the element names of the first and last counted tags match; with no
    ''' counted tags both are Nothing and compare equal.
    ''' </summary>
    Public Function Is2Age() As Boolean
        ' 誕生日＆年齢
        ' Blockに年齢等の入力ボックスが2つあり同じ種類のタグである場合　Trueをかえします
        Dim i As Integer
        Dim targetToken As String = ""
        Dim firstdaypoint, seconddaypoint As Integer
        Dim firstdaytype, seconddaytype As String
        Dim tmpType As String
        '''''''''


        With colToken

            For i = 1 To .Count
                targetToken = .Item(i)
                If targetToken.StartsWith("<") Then
                    tmpType = GetTagValue(targetToken, "special")
                    Select Case tmpType
                        Case "pref", "yeartype", "monthtype", "daytype", "birthtype"
                        Case Else
                            If firstdaypoint = 0 Then
                                firstdaypoint = i
                                firstdaytype = GetTagValue(targetToken, "")
                            Else
                                seconddaypoint = i
                                seconddaytype = GetTagValue(targetToken, "")
                            End If
                    End Select

                Else
                    targetToken = Replace(targetToken, "$CR$", "")
                    targetToken = RemoveSpaces(targetToken)
                    If firstdaypoint > 0 And seconddaypoint = 0 _
                       And (Len(targetToken) >= 3 Or InstrMulti(targetToken, "歳", "才") > 0) Then
                        Return False
                    End If
                End If
            Next

        End With

        If firstdaytype = seconddaytype Then Is2Age = True

    End Function
    ''' <summary>
    ''' Counts tags before and after the first kana or kanji marker text that follows at least one
    ''' tag. Kana wording sets type1 0 and type2 1, and 漢字 sets 1 and 0. If any tag's orgnm holds
    ''' firstname or fname and another holds lastname or lname, both types become 0. Without a
    ''' marker, type1 and type2 keep their incoming values.
    ''' </summary>
    Public Sub CheckNameKanaStruct2(ByRef type1 As Integer, ByRef cntType1 As Integer, ByRef type2 As Integer, ByRef cntType2 As Integer)
        '■　引数
        ' type1 - 使われているフリガナのタイプ
        ' cntType1 - Firstnameとして使われてるフリガナの数
        ' type2 - 使われているフリガナのタイプ
        ' cntType2 - Lastnameとして使われてるフリガナの数

        Dim i As Integer
        Dim targetToken As String = ""
        Dim firstName_dbl As Boolean
        Dim lastName_dbl As Boolean
        Dim firstPart_dbl As Boolean
        Dim firstNameCnt, secondNameCnt As Integer
        Dim tmpProp As String

        firstName_dbl = False
        lastName_dbl = False
        firstNameCnt = 0
        secondNameCnt = 0

        With colToken
            For i = 1 To .Count
                targetToken = .Item(i)
                targetToken = targetToken.Replace("$CR$", "")
                If targetToken.StartsWith("<") Then
                    tmpProp = GetTagValue(targetToken, "orgnm").ToLower()
                    If InstrMulti(tmpProp, "firstname", "fname") > 0 Then
                        firstName_dbl = True
                    End If

                    If InstrMulti(tmpProp, "lastname", "lname") > 0 Then
                        lastName_dbl = True
                    End If

                    If firstPart_dbl Then
                        secondNameCnt += 1
                    Else
                        firstNameCnt += 1
                    End If
                Else
                    If targetToken <> "" Then

                        'カタカナがひらがなとして検出されるbugをふさぐ
                        targetToken = Replace(targetToken, "半角カタカナ", "")
                        targetToken = Replace(targetToken, "半角ｶﾀｶﾅ", "")
                        targetToken = Replace(targetToken, "半角カナ", "")
                        targetToken = Replace(targetToken, "カタカナは全角", "")

                        ' Kana wording is tested first and sets firstPart_dbl, so text holding
                        ' both kana words and 漢字 is treated as kana. For <I>, <I>, "フリガナ", <I>,
                        ' <I> the counts become 2 and 2.
                        If InstrMulti(targetToken, "ひらがな", "ふりがな", "かな", "フリガナ", "カナ", "ｶﾀｶﾅ", "ローマ", "ﾛｰﾏ", "英字") > 0 AndAlso firstNameCnt > 0 And firstPart_dbl = False Then
                            firstPart_dbl = True
                            type1 = 0   '（ｱ）の場合、NAMEKANA
                            type2 = 1   '（ｱ）の場合、NAMEKANA
                        End If
                        If InstrMulti(targetToken, "漢字") > 0 AndAlso firstNameCnt > 0 And firstPart_dbl = False Then
                            firstPart_dbl = True
                            type1 = 1   '（漢字）の場合、
                            type2 = 0   '（漢字）の場合、
                        End If

                    End If
                End If
            Next
        End With

        If firstName_dbl Then
            If lastName_dbl Then
                type1 = 0
                type2 = 0
            End If
        End If
        cntType1 = firstNameCnt
        cntType2 = secondNameCnt


    End Sub
    ''' <summary>
    ''' Same counting and marker rules as CheckNameKanaStruct2, without the orgnm firstname and
    ''' lastname override.
    ''' </summary>
    Public Sub CheckNameKanaStruct3(ByRef type1 As Integer, ByRef cntType1 As Integer, ByRef type2 As Integer, ByRef cntType2 As Integer)
        '■　引数
        ' type1 - 使われているフリガナのタイプ
        ' cntType1 - Firstnameとして使われてるフリガナの数
        ' type2 - 使われているフリガナのタイプ
        ' cntType2 - Lastnameとして使われてるフリガナの数

        Dim i As Integer
        Dim targetToken As String = ""
        Dim firstPart_dbl As Boolean
        Dim firstNameCnt, secondNameCnt As Integer

        firstNameCnt = 0
        secondNameCnt = 0


        With colToken
            For i = 1 To .Count
                targetToken = .Item(i)
                targetToken = targetToken.Replace("$CR$", "")
                If targetToken.StartsWith("<") Then
                    If firstPart_dbl Then
                        secondNameCnt += 1
                    Else
                        firstNameCnt += 1
                    End If
                Else
                    If targetToken <> "" Then

                        'カタカナがひらがなとして検出されるbugをふさぐ
                        targetToken = Replace(targetToken, "半角カタカナ", "")
                        targetToken = Replace(targetToken, "半角ｶﾀｶﾅ", "")
                        targetToken = Replace(targetToken, "半角カナ", "")
                        targetToken = Replace(targetToken, "カタカナは全角", "")

                        If InstrMulti(targetToken, "ひらがな", "ふりがな", "かな", "フリガナ", "カナ", "ｶﾀｶﾅ", "ローマ", "ﾛｰﾏ", "英字") > 0 AndAlso firstNameCnt > 0 And firstPart_dbl = False Then
                            firstPart_dbl = True
                            type1 = 0   '（ｱ）の場合、NAMEKANA
                            type2 = 1   '（ｱ）の場合、NAMEKANA
                        End If
                        If InstrMulti(targetToken, "漢字") > 0 AndAlso firstNameCnt > 0 And firstPart_dbl = False Then
                            firstPart_dbl = True
                            type1 = 1   '（漢字）の場合、
                            type2 = 0   '（漢字）の場合、
                        End If

                    End If
                End If
            Next
        End With


        cntType1 = firstNameCnt
        cntType2 = secondNameCnt


    End Sub
    ''' <summary>
    ''' Same counting and marker rules as CheckNameKanaStruct3.
    ''' </summary>
    Public Sub CheckNameKanaStruct4(ByRef type1 As Integer, ByRef cntType1 As Integer, ByRef type2 As Integer, ByRef cntType2 As Integer)
        '■　引数
        ' type1 - 使われているフリガナのタイプ
        ' cntType1 - Firstnameとして使われてるフリガナの数
        ' type2 - 使われているフリガナのタイプ
        ' cntType2 - Lastnameとして使われてるフリガナの数

        Dim i As Integer
        Dim targetToken As String = ""
        Dim firstPart_dbl As Boolean
        Dim firstNameCnt, secondNameCnt As Integer

        firstNameCnt = 0
        secondNameCnt = 0


        With colToken
            For i = 1 To .Count
                targetToken = .Item(i)
                targetToken = targetToken.Replace("$CR$", "")
                If targetToken.StartsWith("<") Then
                    If firstPart_dbl Then
                        secondNameCnt += 1
                    Else
                        firstNameCnt += 1
                    End If
                Else
                    If targetToken <> "" Then

                        'カタカナがひらがなとして検出されるbugをふさぐ
                        targetToken = Replace(targetToken, "半角カタカナ", "")
                        targetToken = Replace(targetToken, "半角ｶﾀｶﾅ", "")
                        targetToken = Replace(targetToken, "半角カナ", "")
                        targetToken = Replace(targetToken, "カタカナは全角", "")

                        If InstrMulti(targetToken, "ひらがな", "ふりがな", "かな", "フリガナ", "カナ", "ｶﾀｶﾅ", "ローマ", "ﾛｰﾏ", "英字") > 0 AndAlso firstNameCnt > 0 And firstPart_dbl = False Then
                            firstPart_dbl = True
                            type1 = 0   '（ｱ）の場合、NAMEKANA
                            type2 = 1   '（ｱ）の場合、NAMEKANA
                        End If
                        If InstrMulti(targetToken, "漢字") > 0 AndAlso firstNameCnt > 0 And firstPart_dbl = False Then
                            firstPart_dbl = True
                            type1 = 1   '（漢字）の場合、
                            type2 = 0   '（漢字）の場合、
                        End If

                    End If
                End If
            Next
        End With


        cntType1 = firstNameCnt
        cntType2 = secondNameCnt


    End Sub
    ''' <summary>
    ''' Before kana wording, the first two matching tags become NAME1 and NAME2. After it, the
    ''' choice follows the tag's position among all tags: position 1 gives kanasym plus "1", and
    ''' position 2 gives kanasym plus "2", or resets the list to NAME and kanasym when only one tag
    ''' has been counted. For "氏名", &lt;A&gt;, "フリガナ", &lt;B&gt; with kanasym KANA the result is
    ''' "=NAME1", "=KANA2".
    ''' </summary>
    Public Function DecideNameKana2(ByRef coltags As Collection, ByRef kanasym As String) As Collection
        ' function DecideNameKana
        ' Summary  : 氏名＆フリガナの入力ボックスをvalidateデータに変換するfunction
        ' Paramter : coltags
        ' coltags  : データベースからIDコレクションに変換してある
        ' kanasym  : カナシンボル
        '　Return Type  : Collection
        '
        ' カナが先とカナが後のタグ構造を判断する為に使用

        ' ローカル変数宣言
        Dim strBuf As String = ""
        Dim kanji_cntname1 As Integer
        Dim name2_dbl As Boolean
        Dim curColl As New Collection
        Dim idx, j, sq As Integer
        ''''''''''''


        ' ディフォルトにインスタンス化しておく
        name2_dbl = False

        On Error GoTo ErrDecideNameKana2
        ' Summary  : 氏名＆フリガナの入力ボックスをvalidateデータに変換する
        '            Blockにいくつタグがあるかカウントし、１つならばNAME仕様
        '　         2つならばNAME1,NAME2仕様
        sq = 0

        For j = 1 To colToken.Count

            ' ブロック中のtokenをチェック

            strBuf = colToken.Item(j)
            If strBuf.StartsWith("<") Then
                ' < ならばタグ

                sq = sq + 1
                ' Tags beyond coltags are skipped, but every tag still advances sq, so a
                ' mismatched name shifts nothing.
                If sq <= coltags.Count Then
                    If GetTagValue(strBuf, "name") = coltags.Item(sq) Then
                        ' nameが見つかった場合
                        If name2_dbl = False Then
                            kanji_cntname1 = kanji_cntname1 + 1

                            Select Case kanji_cntname1

                                Case 1, 2
                                    '名前
                                    curColl.Add("=NAME" & kanji_cntname1)
                            End Select
                        ElseIf name2_dbl Then

                            kanji_cntname1 = kanji_cntname1 + 1

                            Select Case sq

                                Case 1
                                    curColl.Add("=" & kanasym & "1")
                                Case 2
                                    If kanji_cntname1 = 1 Then
                                        curColl = New Collection
                                        curColl.Add("=NAME")
                                        curColl.Add("=" & kanasym)
                                    ElseIf kanji_cntname1 = 2 Then
                                        curColl.Add("=" & kanasym & "2")
                                    End If

                            End Select
                        End If

                    End If
                End If
            Else
                strBuf = Replace(strBuf, "$CR$", "")
                'カタカナがひらがなとして検出されるbugをふさぐ
                strBuf = Replace(strBuf, "半角カタカナ", "")
                strBuf = Replace(strBuf, "半角ｶﾀｶﾅ", "")
                strBuf = Replace(strBuf, "半角カナ", "")
                strBuf = Replace(strBuf, "カタカナは全角", "")

                ' Text containing 漢字 never switches to the kana phase here, even when it also
                ' holds kana wording.
                If InStr(strBuf, "漢字") <= 0 Then
                    ' 漢字のないことを確認
                    If InstrMulti(strBuf, "ひらがな", "ふりがな", "かな", "フリガナ", "カナ", "ｶﾀｶﾅ", "ローマ", "ﾛｰﾏ", "英字") > 0 Then
                        name2_dbl = True
                    End If
                End If
            End If

        Next

        Return curColl

ErrDecideNameKana2:
    End Function
    ''' <summary>
    ''' $CR$ tokens are skipped. Before kana wording, one tag gives NAME, two become NAME1 and
    ''' NAME2, and a third gives kanasym. After it, kana boxes follow the same single-then-pair
    ''' pattern, and a third gives NAME. For &lt;A&gt;, &lt;B&gt;, "フリガナ", &lt;C&gt;, &lt;D&gt; the
    ''' result is NAME1, NAME2, KANA1, KANA2. A tag beyond coltags raises an error and the result is
    ''' Nothing.
    ''' </summary>
    Public Function DecideNameKana3(ByRef coltags As Collection, ByRef kanasym As String) As Collection
        ' function DecideNameKana
        ' Summary  : 氏名＆フリガナの入力ボックスをvalidateデータに変換するfunction
        ' Paramter : coltags
        ' coltags  : データベースからIDコレクションに変換してある
        ' kanasym  : カナシンボル
        '　Return Type  : Collection
        '
        ' カナが先とカナが後のタグ構造を判断する為に使用

        ' ローカル変数宣言
        Dim strBuf As String = ""
        Dim kanji_cntname1 As Integer
        Dim name2_dbl As Boolean
        Dim curColl As New Collection
        Dim idx, j, sq As Integer

        ' ディフォルトにインスタンス化しておく
        name2_dbl = False

        On Error GoTo ErrDecideNameKana3
        ' Summary  : 氏名＆フリガナの入力ボックスをvalidateデータに変換する
        '            Blockにいくつタグがあるかカウントし、１つならばNAME仕様
        '　         2つならばNAME1,NAME2仕様
        sq = 0

        For j = 1 To colToken.Count

            ' ブロック中のtokenをチェック

            strBuf = colToken.Item(j)
            If strBuf = "$CR$" Then
                Continue For
            End If
            If strBuf.StartsWith("<") Then
                ' < ならばタグ

                sq = sq + 1
                If GetTagValue(strBuf, "name") = coltags.Item(sq) Then
                    ' nameが見つかった場合
                    If name2_dbl = False Then
                        kanji_cntname1 = kanji_cntname1 + 1

                        Select Case kanji_cntname1
                            Case 1

                                '名前１
                                curColl.Add("=NAME")
                            Case 2
                                '削除
                                curColl.Remove(curColl.Count)
                                curColl.Add("=NAME1")
                                curColl.Add("=NAME2")

                            Case 3
                                'カナ
                                idx = idx + 1
                                curColl.Add("=" & kanasym)
                        End Select
                    ElseIf name2_dbl Then

                        idx = idx + 1

                        Select Case idx

                            Case 1
                                curColl.Add("=" & kanasym)
                                ' Jumping to ok skips the NAME addition, which is reached only
                                ' when a third kana-phase box falls through the empty Case 3.
                                GoTo ok
                            Case 2
                                ' カウントを1つセットバック
                                curColl.Remove(curColl.Count)
                                curColl.Add("=" & kanasym & "1")
                                curColl.Add("=" & kanasym & "2")
                                GoTo ok
                            Case 3
                            Case Else
                                GoTo ok
                        End Select
                        kanji_cntname1 = kanji_cntname1 + 1
                        curColl.Add("=NAME")

                    End If
                End If
ok:
            Else
                strBuf = Replace(strBuf, "$CR$", "")

                strBuf = Replace(strBuf, "半角カタカナ", "")
                strBuf = Replace(strBuf, "半角ｶﾀｶﾅ", "")
                strBuf = Replace(strBuf, "半角カナ", "")
                strBuf = Replace(strBuf, "カタカナは全角", "")

                If InstrMulti(strBuf, "ひらがな", "ふりがな", "かな", "フリガナ", "カナ", "ｶﾀｶﾅ", "ローマ", "ﾛｰﾏ", "英字") > 0 Then
                    name2_dbl = True
                End If

            End If

        Next

        Return curColl

ErrDecideNameKana3:
    End Function
    ''' <summary>
    ''' $CR$ tokens are skipped. Before kana wording, tags 1 and 2 become NAME1 and NAME2, and tags
    ''' 3 and 4 become kanasym3 and kanasym4. After it, boxes 1 and 2 become kanasym1 and kanasym2,
    ''' and boxes 3 and 4 get NAME with the running count. "氏名", &lt;A&gt;, &lt;B&gt;, "フリガナ",
    ''' &lt;C&gt;, &lt;D&gt; gives NAME1, NAME2, KANA1, KANA2.
    ''' </summary>
    Public Function DecideNameKana4(ByRef coltags As Collection, ByRef kanasym As String) As Collection
        '   ここでは分割はないものとする
        '   nameフィールドはカナ＆漢字両方に対して使う　前提

        ' function DecideNameKana
        ' Summary  : 氏名＆フリガナの入力ボックスをvalidateデータに変換するfunction
        ' Paramter : coltags
        ' coltags  : データベースからIDコレクションに変換してある
        ' kanasym  : カナシンボル
        '　Return Type  : Collection

        ' カナが先とカナが後のタグ構造を判断の為　使用
        ' ローカル変数宣言
        Dim strBuf As String = ""
        Dim nameCount As Integer
        Dim kanaCount As Integer
        Dim kanaIdx As Integer
        Dim kanadouji As Boolean
        Dim curColl As New Collection
        Dim j As Integer

        ' ディフォルトにインスタンス化しておく
        kanadouji = False

        On Error GoTo ErrDecideNameKana4

        For j = 1 To colToken.Count

            ' ブロック中のtokenをチェック

            strBuf = colToken.Item(j)
            If strBuf = "$CR$" Then
                Continue For
            End If
            If strBuf.StartsWith("<") Then
                ' < ならばタグ
                nameCount += 1
                If GetTagValue(strBuf, "name") = coltags.Item(nameCount) Then
                    ' nameが見つかった場合
                    If kanadouji = False Then
                        kanaCount += 1

                        Select Case kanaCount

                            Case 1, 2
                                '名前
                                curColl.Add("=NAME" & kanaCount)
                            Case 3, 4
                                'カナ
                                curColl.Add("=" & kanasym & kanaCount)

                        End Select
                    ElseIf kanadouji Then

                        kanaIdx += 1

                        Select Case kanaIdx

                            Case 1, 2
                                curColl.Add("=" & kanasym & CShort(kanaIdx))
                                GoTo ok
                            Case 3, 4

                            Case Else
                                GoTo ok
                        End Select
                        kanaCount += 1
                        curColl.Add("=NAME" & kanaCount)

                    End If
                End If
ok:
            Else
                strBuf = Replace(strBuf, "$CR$", "")

                strBuf = Replace(strBuf, "半角カタカナ", "")
                strBuf = Replace(strBuf, "半角ｶﾀｶﾅ", "")
                strBuf = Replace(strBuf, "半角カナ", "")
                strBuf = Replace(strBuf, "カタカナは全角", "")

                If InstrMulti(strBuf, "ひらがな", "ふりがな", "かな", "フリガナ", "カナ", "ｶﾀｶﾅ", "ローマ", "ﾛｰﾏ", "英字") > 0 Then
                    ' こういった語句があったらカナ
                    kanadouji = True
                End If

            End If

        Next

        Return curColl

ErrDecideNameKana4:
    End Function
    ''' <summary>
    ''' Appends every token to the destination through AddToken, so its flags and space rules apply
    ''' there; its scores are not recomputed. An error stops copying and leaves the tokens already
    ''' copied.
    ''' </summary>
    Public Sub CopyTokensTo(ByVal vobjDesBlock As clsHTMLItemBlock)
        ' このblock の　tokenデータをvobjDesBlockに複製する

        Dim j As Long
        Dim targetToken As String

        Try
            With colToken
                For j = 1 To .Count
                    targetToken = .Item(j)
                    vobjDesBlock.AddToken(targetToken)

                Next j
            End With

        Catch Err As Exception
            Exit Sub

        End Try

    End Sub
    ''' <summary>
    ''' Classifies a single birth-date field. A usable example decides first: 年月日 order, a
    ''' half-width or full-width slash, or 8 leading digits, each with a zero-pad variant. Otherwise
    ''' the tokens decide: "19" before the tag together with 年 after it gives BIRTHYEAR34, 年 after
    ''' it alone gives BIRTHYEAR, and anything else gives BIRTHDATE.
    ''' </summary>
    Public Function CheckOneBirthTag() As String
        ' 単一の生年月日について、tagのタイプを返します

        ' ローカル変数宣言
        Dim difftext As String = ""
        Dim i As Integer
        Dim vstrtoken As String = ""
        Dim IsYear, IsMonth, IsDay, IsYearAfterTag As Boolean
        Dim vstrExList, vstrExAddress, vstr年度 ' 例の分析用変数
        Dim 初期値, 区切り As String
        Dim cnt1, cnt2, cnt3 As Long
        Dim strMonth As String    ' 例の抜きだし　月
        Dim strDay As String      ' 例の抜きだし　日

        ' 例の区切り記号と0埋めの有無から、生年月日のパターンを決める

        vstrExList = "" : vstrExAddress = ""
        vstr年度 = ""

        ' 初期値を取得
        初期値 = ""
        IsYear = False : IsMonth = False : IsDay = False : IsYearAfterTag = False

        Dim exampleText, targetresult As String

        vstr年度 = ""
        targetresult = ""
        If HasExample() Then
            exampleText = mstrCutExample(GetAllText())
            ' 例を分析
            vstr年度 = ""

            ' 1999年12月31日 の形式
            If InstrMulti(exampleText, "年", "月", "日") > 0 Then
                cnt1 = InStr(exampleText, "年")
                cnt2 = InStr(exampleText, "月")
                cnt3 = InStr(exampleText, "日")

                ' The markers must appear in 年, 月, 日 order. "1980年01月05日" returns the zero-pad
                ' style because the month is "01"; "1980年1月5日" returns the plain style.
                If cnt1 > 0 AndAlso cnt2 > cnt1 AndAlso cnt3 > cnt2 Then
                    strMonth = Mid(exampleText, cnt1 + 1, cnt2 - cnt1 - 1).Trim()
                    strDay = ""
                    If strMonth.Length = 2 AndAlso strMonth.StartsWith("0") AndAlso IsNumeric(Right(strMonth, 1)) Then
                        Return "BIRTHDATE_JAPANESE_STYLE_ZEROPAD"
                    Else
                        strDay = Mid(exampleText, cnt2 + 1, cnt3 - cnt2 - 1).Trim()
                        If strDay.Length = 2 AndAlso strDay.StartsWith("0") AndAlso IsNumeric(Right(strDay, 1)) Then
                            Return "BIRTHDATE_JAPANESE_STYLE_ZEROPAD"
                        Else
                            Return "BIRTHDATE_JAPANESE_STYLE"
                        End If
                    End If
                End If
            End If
            '
            If InStr(exampleText, "/") > 0 Then
                ' The part after the first slash is the month and the part after the second is the
                ' day, neither trimmed. "1980/01/05" gives BIRTHDATE_ZEROPAD and "1980/1/5" gives
                ' BIRTHDATE.
                Dim vstrtemp() As String = exampleText.Split("/"c)

                If vstrtemp.GetUpperBound(0) >= 1 Then
                    strMonth = vstrtemp(1)
                Else
                    strMonth = ""
                End If

                If strMonth.Length = 2 AndAlso strMonth.StartsWith("0") AndAlso IsNumeric(Right(strMonth, 1)) Then
                    Return "BIRTHDATE_ZEROPAD"
                End If

                If vstrtemp.GetUpperBound(0) >= 2 Then
                    strDay = vstrtemp(2)
                Else
                    strDay = ""
                End If
                If strDay.Length = 2 AndAlso strDay.StartsWith("0") AndAlso IsNumeric(Right(strDay, 1)) Then
                    Return "BIRTHDATE_ZEROPAD"
                End If

                Return "BIRTHDATE"

            ElseIf InStr(exampleText, "／") > 0 Then
                Dim vstrtemp() As String = exampleText.Split("／"c)

                If vstrtemp.GetUpperBound(0) >= 1 Then
                    strMonth = vstrtemp(1)
                Else
                    strMonth = ""
                End If

                If strMonth.Length = 2 AndAlso strMonth.StartsWith("0") AndAlso IsNumeric(Right(strMonth, 1)) Then
                    Return "BIRTHDATE_Z_ZEROPAD"
                End If

                If vstrtemp.GetUpperBound(0) >= 2 Then
                    strDay = vstrtemp(2)
                Else
                    strDay = ""
                End If
                If strDay.Length = 2 AndAlso strDay.StartsWith("0") AndAlso IsNumeric(Right(strDay, 1)) Then
                    Return "BIRTHDATE_Z_ZEROPAD"
                End If

                Return "BIRTHDATE_Z"

            ElseIf IsNumeric(exampleText) AndAlso exampleText.Length = 8 Then
                Return "BIRTHDATE_NO_DELIMITER"
            ElseIf exampleText.Length > 8 AndAlso IsNumeric(exampleText.Substring(0, 8)) AndAlso IsNumeric(exampleText.Substring(8, 1)) = False Then
                Return "BIRTHDATE_NO_DELIMITER"
            Else
                '平成、(西暦・平成)xxxx
                '平成、(西暦・平成)xx
                'x年x月x日生まれ などはタグの前後の文字列で判断する
            End If
        End If
        ' 単一の生年月日について、属性を返します

        '生年月日タグを見つけるまでのマーク
        Dim Blockflag As Boolean
        Dim kuntei(), kuntei2() As String
        Dim j As Integer
        Dim keyword1, keyword2 As Integer
        difftext = ""
        Blockflag = False
        IsYear = False

        ' inputタグまで
        For j = 1 To colToken.Count

            ' ブロック中のtokenをチェック
            vstrtoken = colToken.Item(j)
            ' Blockflag turns True at the first tag. "19" counts only before it and 年 only after
            ' it, so "19", <INPUT>, "年" gives BIRTHYEAR34.
            If vstrtoken.StartsWith("<") Then
                Blockflag = True
            Else
                keyword1 = InstrMulti(vstrtoken, "19", "１９")
                keyword2 = InstrMulti(vstrtoken, "年")

                'タグの前に19がある
                If keyword1 > 0 And Blockflag = False Then
                    IsYear = True
                End If
                ' タグの後に年があった
                If keyword2 > 0 And Blockflag = True Then
                    IsYearAfterTag = True
                End If
            End If

        Next j

        If IsYear AndAlso IsYearAfterTag Then
            Return "BIRTHYEAR34"
        ElseIf IsYearAfterTag Then
            Return "BIRTHYEAR"
        End If
        Return "BIRTHDATE"

    End Function

    ''' <summary>
    ''' A block is meaningless when it has no tokens, when it is just a $TR$ and $/TR$ pair of two
    ''' tokens, or when every token is empty after removing the markers and half-width spaces. Any
    ''' tag makes it meaningful, since a tag never becomes empty.
    ''' </summary>
    Public Function IsMeaningless() As Boolean
        ' 検討価値のあるBlockかを見極める
        ' ・内容が無ければTRUEを返す
        Dim i As Integer
        Dim tmp As String = ""
        If colToken.Count = 0 Then Return True
        If colToken.Count = 2 AndAlso IsTRBlock() Then Return True
        With colToken
            For i = 1 To .Count
                tmp = .Item(i)
                tmp = tmp.Replace("$TR$", "").Replace("$/TR$", "")
                tmp = Replace(tmp, "$CR$", "")
                tmp = Replace(tmp, " ", "")
                If Not tmp = "" Then Return False
            Next i
        End With

        Return True
    End Function

End Class
