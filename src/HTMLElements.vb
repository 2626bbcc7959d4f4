''' <summary>
''' Models parts of an HTML form page as objects built from tag strings and a shared token
''' collection. HTMLItem wraps a late-bound element and caches its outerHTML. HTMLLabel and
''' HTMLRadio take ids and names from tag text, and HTMLRadio.ApplyID copies ids onto HTMLItem
''' objects by position. HTMLSelection holds HTMLSelectionItem options; SetData parses each option
''' from tokens, and Compare matches input by exact text or by a numeric range. HTMLTable builds a
''' tree of nested TABLE spans, then replaces the layout tags of small borderless leaf tables in the
''' clsHTMLItems RawTokens with the "$CR$" marker that HTMLLabel.Add removes, reaching RawTokens
''' through the root's ParentHTMLItems.
''' </summary>
Public Class HTMLItem
    ''' <summary>
    ''' Owning collection; only the HTMLLabel property reads it, to look labels up in its
    ''' HTMLLabels.
    ''' </summary>
    Private mobjParent As clsHTMLItems
    ''' <summary>
    ''' The element is called late-bound, so outerHTML is resolved at run time, which needs Option
    ''' Strict Off.
    ''' </summary>
    Private mobjItem As Object
    ''' <summary>
    ''' Markup snapshot taken when the element is set; IsRadio, ID and HTMLLabel all parse this
    ''' string rather than the element, so later changes to the element are not seen.
    ''' </summary>
    Private mstrText As String
    ''' <summary>
    ''' Fallback id, returned only while the markup has no id attribute.
    ''' </summary>
    Private mstrID As String

#Region "プロパティ"
    '================================================================================
    Public Property Item() As Object
        '--------------------------------------------------------------------------------
        Get
            Item = mobjItem
        End Get
        Set(ByVal Value As Object)
            mobjItem = Value
            ' Assigning Nothing stores it but leaves mstrText as it was, so Text still returns the
            ' previous element's markup.
            If IsNothing(mobjItem) Then Exit Property
            mstrText = mobjItem.outerHTML()
        End Set
    End Property
    '================================================================================
    Public ReadOnly Property Text() As String
        '--------------------------------------------------------------------------------
        Get
            Text = mstrText
        End Get
    End Property
    '================================================================================
    Public ReadOnly Property IsRadio() As Boolean
        '--------------------------------------------------------------------------------
        Get
            ' StartsWith here is case-sensitive, so the markup must begin with an uppercase
            ' "<INPUT"; "<input type=radio>" gives False.
            If mstrText.StartsWith("<INPUT") AndAlso _
                GetTagValue(mstrText, "type") = "radio" Then
                IsRadio = True
            Else
                IsRadio = False
            End If
        End Get
    End Property
    '================================================================================
    Public Property ID() As String
        '--------------------------------------------------------------------------------
        Get
            Dim strID As String
            ' An id in the markup always wins; mstrID is returned only when GetTagValue finds
            ' none.
            strID = GetTagValue(mstrText, "id")
            If strID <> "" Then
                ID = strID
            Else
                ID = mstrID
            End If
        End Get
        Set(ByVal Value As String)
            Dim strID As String

            strID = GetTagValue(mstrText, "id")
            ' The setter only fills the fallback: when the markup carries an id, the assigned
            ' value is dropped.
            If strID = "" Then
                mstrID = Value
            End If
        End Set
    End Property
    '================================================================================
    Public ReadOnly Property HTMLLabel() As HTMLLabel
        '--------------------------------------------------------------------------------
        Get
            Dim strID As String
            ' The key is the id attribute from the markup alone, so an id given through the ID
            ' setter never finds a label here; a key not in HTMLLabels gives Nothing.
            strID = GetTagValue(mstrText, "id")
            If mobjParent.HTMLLabels.ContainsKey(strID) Then
                HTMLLabel = mobjParent.HTMLLabels(strID)
            Else
                HTMLLabel = Nothing
            End If
        End Get
    End Property
#End Region

#Region "コンストラクタ"
    '================================================================================
    Public Sub New(ByVal vobjItem As Object)
        '--------------------------------------------------------------------------------
        mobjItem = vobjItem
        If IsNothing(mobjItem) Then Exit Sub
        ' Same capture as the Item setter; a Nothing element leaves Text unset.
        mstrText = CType(mobjItem.outerHTML(), String)
    End Sub
#End Region

#Region "メソッド"
    '================================================================================
    Friend Sub DebugPrint()
        '--------------------------------------------------------------------------------
    End Sub
#End Region

End Class

Public Class HTMLLabel
    Private mstrID As String = ""
    ''' <summary>
    ''' Text collected by Add, stored untrimmed; AllText and ToString trim it only when read.
    ''' </summary>
    Private mstrAllText As String = ""
    ''' <summary>
    ''' Shared by every HTMLLabel in the process, so generated ids keep counting up across all
    ''' labels: ablabel1, ablabel2 and so on.
    ''' </summary>
    Private Shared mintIDCount As Integer

#Region "プロパティ"
    '================================================================================
    Public Property ID() As String
        '--------------------------------------------------------------------------------
        Get
            ID = mstrID
        End Get
        Set(ByVal Value As String)
            mstrID = Value
        End Set
    End Property
    '================================================================================
    Public ReadOnly Property AllText() As String
        '--------------------------------------------------------------------------------
        Get
            AllText = mstrAllText.Trim()
        End Get
    End Property
    '================================================================================
    Public Overrides Function ToString() As String
        '--------------------------------------------------------------------------------
        ToString = mstrAllText.Trim()
    End Function
#End Region

#Region "コンストラクタ"
    '================================================================================
    Private Sub New()
        '--------------------------------------------------------------------------------
    End Sub
    '================================================================================
    Public Sub New(ByRef rstrLabel As String)
        '--------------------------------------------------------------------------------
        mstrID = GetID(rstrLabel)
        ' GetID found neither id nor for, so a new id is made and written back into the caller's
        ' tag string through the ByRef parameter.
        If mstrID = "" Then
            'ID を設定する
            mintIDCount += 1
            mstrID = "ablabel" & mintIDCount
            ' Inserts before the last character, taken to be the closing ">": with the counter at
            ' 2, "<LABEL>" becomes "<LABEL id=ablabel3>".
            rstrLabel = rstrLabel.Insert(rstrLabel.Length - 1, " id=" & mstrID)
        End If
    End Sub
#End Region

    '================================================================================
    Public Shared Function GetID(ByVal vstrLabel As String) As String
        '--------------------------------------------------------------------------------
        Dim strID As String

        strID = ""
        ' A tag gives its id, or failing that its for attribute, which names the control the label
        ' belongs to; any other string is used as the id itself.
        If vstrLabel.StartsWith("<") Then
            strID = GetTagValue(vstrLabel, "id")
            If strID = "" Then strID = GetTagValue(vstrLabel, "for")
        Else
            strID = vstrLabel
        End If
        GetID = strID
    End Function

#Region "メソッド"
    '================================================================================
    Public Sub Add(ByVal vstrText As String)
        '--------------------------------------------------------------------------------
        mstrAllText &= vstrText.Replace("$CR$", "")
    End Sub
#End Region

End Class

Public Class HTMLRadio
    Private mstrName As String = ""
    Private mstrAllText As String = ""
    ''' <summary>
    ''' Tag strings of the group's buttons in Add order; a VB Collection, so indexes start at 1.
    ''' </summary>
    Private mcolTags As New Collection

#Region "プロパティ"
    '================================================================================
    Public Property Name() As String
        '--------------------------------------------------------------------------------
        Get
            Name = mstrName
        End Get
        Set(ByVal Value As String)
            mstrName = Value
        End Set
    End Property
#End Region

#Region "コンストラクタ"
    '================================================================================
    Private Sub New()
        '--------------------------------------------------------------------------------
    End Sub
    '================================================================================
    Public Sub New(ByVal vstrLabel As String)
        '--------------------------------------------------------------------------------
        mstrName = GetName(vstrLabel)
    End Sub

#End Region

    '================================================================================
    Public Shared Function GetName(ByVal vstrLabel As String) As String
        '--------------------------------------------------------------------------------
        Dim strName As String

        strName = ""
        ' Same rule as HTMLLabel.GetID: a tag yields its name attribute, and plain text is taken
        ' as the name.
        If vstrLabel.StartsWith("<") Then
            strName = GetTagValue(vstrLabel, "name")
        Else
            strName = vstrLabel
        End If
        GetName = strName
    End Function

#Region "メソッド"
    '================================================================================
    Public Sub Add(ByVal vstrTag As String)
        '--------------------------------------------------------------------------------
        mcolTags.Add(vstrTag)
    End Sub
    '================================================================================
    Public Sub DebugCheck( _
        ByVal vobjItems As Collection _
    )
        '--------------------------------------------------------------------------------
    End Sub
    '================================================================================
    Public Sub ApplyID(ByVal vobjItems As Collection)
        '--------------------------------------------------------------------------------
        Dim intIndex As Integer
        Dim objHTMLItem As HTMLItem
        Dim strID_Tags As String
        Dim strID_Item As String

        ' Tags and items are paired by position, so vobjItems must list the same buttons in the
        ' same order and hold at least mcolTags.Count entries.
        For intIndex = 1 To mcolTags.Count
            objHTMLItem = vobjItems(intIndex)
            strID_Tags = GetTagValue(mcolTags(intIndex).ToString(), "id")
            strID_Item = objHTMLItem.ID
            ' Matching ids, including both blank, need nothing.
            If strID_Tags = strID_Item Then Continue For
            ' Only a blank item id is filled; an item with a different id keeps it, and
            ' HTMLItem.ID drops the value anyway when its markup has an id.
            If strID_Item = "" Then objHTMLItem.ID = strID_Tags
        Next
    End Sub
    '================================================================================
    Friend Sub CollectJobExamples( _
        ByVal vobjHTMLLabels As SortedList _
    )
        '--------------------------------------------------------------------------------
    End Sub
#End Region
End Class

Public Class HTMLSelection
    ''' <summary>
    ''' HTMLSelectionItem objects in Add order; Item(Index) is 1-based like the Collection.
    ''' </summary>
    Private mcolItems As New Collection
    Private mstrText As String    'セレクション自体のタグ

#Region "プロパティ"
    '================================================================================
    Public ReadOnly Property Count() As Integer
        '--------------------------------------------------------------------------------
        Get
            Count = mcolItems.Count
        End Get
    End Property
    '================================================================================
    Public Function Item(ByVal Index As Integer) As HTMLSelectionItem
        '--------------------------------------------------------------------------------
        Item = mcolItems(Index)
    End Function
    '================================================================================
    Public Property Text() As String
        '--------------------------------------------------------------------------------
        Get
            Text = mstrText
        End Get
        Set(ByVal Value As String)
            mstrText = Value
        End Set
    End Property
    '================================================================================
    Public ReadOnly Property AllItemsText() As String
        '--------------------------------------------------------------------------------
        Get
            Dim objHTMLSelectionItem As HTMLSelectionItem
            Dim strText As String

            ' Each option's text is followed by one space, so the result ends with a space; with
            ' no options the string is never assigned and Nothing is returned.
            For Each objHTMLSelectionItem In mcolItems
                strText &= objHTMLSelectionItem.Text & " "
            Next objHTMLSelectionItem
            AllItemsText = strText
        End Get
    End Property
#End Region

#Region "メソッド"
    '================================================================================
    Public Sub Add(ByVal vobjItem As HTMLSelectionItem)
        '--------------------------------------------------------------------------------
        mcolItems.Add(vobjItem)
    End Sub
    '================================================================================
    Friend Sub CollectJobExamples()
        '--------------------------------------------------------------------------------
    End Sub
#End Region

End Class


Public Class HTMLSelectionItem
    Private mstrValue As String = ""        '属性 value=""  コード値となるが
    Private mstrText As String = ""         'テキスト
    Private mstrTrimedText As String = ""   'テキスト(スペース類（ﾀﾌﾞは除外）を除外したもの）
    Private mstrWideText As String = ""     'テキスト(全角化したもの）

#Region "プロパティ"
    '================================================================================
    Public Property Value() As String
        '--------------------------------------------------------------------------------
        Get
            Value = mstrValue
        End Get
        Set(ByVal Value As String)

        End Set
    End Property
    '================================================================================
    Public Property Text() As String
        '--------------------------------------------------------------------------------
        Get
            Text = mstrText
        End Get
        Set(ByVal Value As String)

        End Set
    End Property
    '================================================================================
    Public ReadOnly Property TrimedText() As String
        '--------------------------------------------------------------------------------
        Get
            TrimedText = mstrTrimedText
        End Get
    End Property
#End Region

#Region "コンストラクタ"
    '================================================================================
    Public Sub New()
        '--------------------------------------------------------------------------------
    End Sub
#End Region

#Region "メソッド"
    '================================================================================
    Public Function SetData(ByRef vstrText As String) As Boolean
        '--------------------------------------------------------------------------------
        Dim fAlreadyCutValue As Boolean
        Dim strToken As String

        Try
            ' Tokens come from CutToken on the ByRef vstrText; the loop stops on an empty string,
            ' after a closing tag, or when an opening tag follows the value tag, so for "<OPTION
            ' value=1>A<OPTION value=2>B" one call keeps value 1 and text A and leaves the second
            ' option for the next call.
            While Not (fAlreadyCutValue And vstrText.StartsWith("<"))
                If vstrText = "" Then Exit While
                strToken = CutToken(vstrText)
                If strToken.StartsWith("</") Then Exit While
                ' An opening tag supplies the value; when several text tokens come before the
                ' stop, the last one is kept.
                If strToken.StartsWith("<") Then
                    mstrValue = GetTagValue(strToken, "value")
                    fAlreadyCutValue = True
                Else
                    mstrText = strToken
                    ' Full-width and ASCII spaces are removed but tabs stay, so "A B" compares as
                    ' "AB".
                    mstrTrimedText = mstrText.Replace("　", "")
                    mstrTrimedText = mstrTrimedText.Replace(" ", "")
                    mstrWideText = StrConv(mstrTrimedText, VbStrConv.Wide)
                End If
            End While
            ' True on a normal stop; any exception gives False, and fields set before it keep
            ' their values.
            SetData = True
        Catch ex As Exception
            SetData = False
        End Try
    End Function
    '================================================================================
    Public Function Compare(ByVal vstrTarget As String) As Boolean
        '--------------------------------------------------------------------------------
        Dim bolCheckR As Boolean

        '既定の範囲を設定
        Dim lngMin As Long = 0
        Dim lngMax As Long = 999999

        Compare = False

        ' An exact match on the raw or the space-stripped text wins before any range check.
        If vstrTarget = mstrText Then
            Compare = True
            Exit Function
        ElseIf vstrTarget = mstrTrimedText Then
            Compare = True
            Exit Function
        End If

        ' Only numeric input is tested against a range.
        If Not IsNumeric(vstrTarget) Then Exit Function
        Dim strRange As String
        Dim strMaxMin() As String
        strRange = mstrText.Replace("～", "-")   'eg. 500～999
        If InStr(strRange, "-") <= 0 Then Exit Function
        ' Padding keeps both sides of the split: "500-" becomes " 500- " and splits into " 500"
        ' and " ", so the minimum is 500 and the maximum stays 999999; "-999" likewise keeps the
        ' minimum at 0.
        strRange = " " & strRange & " "
        strMaxMin = strRange.Split("-"c)
        If IsNumeric(strMaxMin(0)) Then
            bolCheckR = True
            lngMin = CType(strMaxMin(0), Long)
        End If
        If IsNumeric(strMaxMin(1)) Then
            bolCheckR = True
            lngMax = CType(strMaxMin(1), Long)
        End If
        ' A dash with no number on either side, such as "A-B", is no range and gives False.
        If Not bolCheckR Then Exit Function
        ' Bounds are inclusive: for "500～999", "500" and "999" give True and "1000" gives False.
        Compare = (lngMin <= CType(vstrTarget, Long)) And (CType(vstrTarget, Long) <= lngMax)
    End Function
    '================================================================================
    Public Function Instring(ByVal vstrTarget As String) As Boolean
        '--------------------------------------------------------------------------------
        Instring = True
        ' True when the target occurs anywhere in either form of the text.
        If InStr(mstrText, vstrTarget) > 0 Then
            Exit Function
        ElseIf InStr(mstrTrimedText, vstrTarget) > 0 Then
            Exit Function
        End If
        Instring = False
    End Function
#End Region

End Class

Public Class HTMLTable
    ''' <summary>
    ''' Parent table; the root, made by the parameterless constructor, points to itself, which is
    ''' what IsRoot tests.
    ''' </summary>
    Private mobjParent As HTMLTable
    Private mcolChildren As New Collection    'HTMLTable
    ''' <summary>
    ''' Tokens this table scanned, from its opening tag to its closing one; for a nested table only
    ''' its opening tag is copied here, and its other tokens go to the child.
    ''' </summary>
    Private mcolTokens As New Collection
    ''' <summary>
    ''' 1-based positions of this table's opening and closing tags in the token collection; both
    ''' stay 0 on the root.
    ''' </summary>
    Private mintFirstIndex As Integer
    Private mintLastIndex As Integer
    Private mintID As Integer
    ''' <summary>
    ''' Shared across all tables, so IDs number every table made in the process, starting at 0.
    ''' </summary>
    Private Shared mintLatestID As Integer
    ''' <summary>
    ''' Set on the root; other tables leave it empty and reach the root's value through
    ''' ParentHTMLItems.
    ''' </summary>
    Private mobjParentHTMLItems As clsHTMLItems
    ''' <summary>
    ''' Counts of tokens starting with &lt;TR and &lt;TD between the table's tags, filled by
    ''' msubGetTRTDNumber.
    ''' </summary>
    Private mintTRNumber As Integer
    Private mintTDNumber As Integer

    '================================================================================
    Public Sub New()
        '--------------------------------------------------------------------------------
        mobjParent = Me
        mintID = mintLatestID
        mintLatestID += 1
    End Sub
    '================================================================================
    Public Sub New(ByVal vobjParent As HTMLTable)
        '--------------------------------------------------------------------------------
        mobjParent = vobjParent
        mintID = mintLatestID
        mintLatestID += 1
    End Sub
    '================================================================================
    Public ReadOnly Property Parent() As HTMLTable
        '--------------------------------------------------------------------------------
        Get
            Parent = mobjParent
        End Get
    End Property
    '================================================================================
    Public ReadOnly Property ID() As Integer
        '--------------------------------------------------------------------------------
        Get
            ID = mintID
        End Get
    End Property
    '================================================================================
    Public ReadOnly Property IsRoot() As Boolean
        '--------------------------------------------------------------------------------
        Get
            IsRoot = Me Is mobjParent
        End Get
    End Property
    '================================================================================
    Friend Property ParentHTMLItems() As clsHTMLItems
        '--------------------------------------------------------------------------------
        Get
            If IsNothing(mobjParentHTMLItems) Then
                ' Walks up the parent chain; the root is its own parent, so it must have this set
                ' before Border or Clean reads it, or the walk never ends.
                ParentHTMLItems = mobjParent.ParentHTMLItems()
            Else
                ParentHTMLItems = mobjParentHTMLItems
            End If
        End Get
        Set(ByVal Value As clsHTMLItems)
            mobjParentHTMLItems = Value
        End Set
    End Property
    '================================================================================
    Public Sub Preprocess(ByVal vcolTokens As Collection)
        '--------------------------------------------------------------------------------
        Dim intIndex As Integer
        Dim objHTMLTable As HTMLTable
        Dim strToken As String

        Try
            ' Scans the whole collection for top-level "<TABLE" tokens, uppercase only; each child
            ' parses up to its own closing tag and returns that index, and scanning goes on after
            ' it, skipping tokens outside tables.
            intIndex = 1
            Do
                strToken = vcolTokens(intIndex).ToString()
                If strToken.StartsWith("<TABLE") Then
                    objHTMLTable = New HTMLTable(Me)
                    mcolChildren.Add(objHTMLTable)
                    ' For tokens <TABLE>, <TR>, <TABLE>, </TABLE>, </TABLE> the child gets
                    ' FirstIndex 1 and LastIndex 5, its nested table 3 and 4, and the root resumes
                    ' at 6.
                    intIndex = objHTMLTable.pintPreprocess(vcolTokens, intIndex)
                End If
                intIndex += 1
            Loop While intIndex <= vcolTokens.Count
            ' Clean runs once the tree is complete; any exception, such as reading token 1 of an
            ' empty collection, skips it.
            Clean()
        Catch ex As Exception

        End Try
    End Sub
    '================================================================================
    Protected Function pintPreprocess( _
        ByVal vcolTokens As Collection, _
        ByVal vintIndex As Integer _
    ) As Integer
        '--------------------------------------------------------------------------------
        Dim objHTMLTable As HTMLTable
        Dim strToken As String

        Try
            strToken = vcolTokens(vintIndex).ToString()
            mcolTokens.Add(strToken)
            ' The opening tag's position is recorded, and scanning starts at the next token.
            mintFirstIndex = vintIndex
            Dim intIndex As Integer
            intIndex = vintIndex + 1
            Do
                ' A table without a closing tag ends at the last token, and returning Count lets
                ' every caller's loop stop.
                If intIndex > vcolTokens.Count Then
                    mintLastIndex = intIndex - 1
                    pintPreprocess = intIndex - 1
                    Exit Function
                End If
                strToken = vcolTokens(intIndex).ToString()
                mcolTokens.Add(strToken)
                If strToken.StartsWith("<TABLE") Then
                    objHTMLTable = New HTMLTable(Me)
                    mcolChildren.Add(objHTMLTable)
                    ' The nested table consumes tokens through its own closing tag; the returned
                    ' index plus the increment below resumes after it.
                    intIndex = objHTMLTable.pintPreprocess(vcolTokens, intIndex)
                ElseIf strToken.StartsWith("</TABLE") Then
                    mintLastIndex = intIndex
                    pintPreprocess = intIndex
                    Exit Function
                End If
                intIndex += 1
            Loop
        Catch ex As Exception
            Exit Function
        End Try
    End Function
    '================================================================================
    'まだ Parent が完成していないので、注意！
    Public ReadOnly Property IsTerminate() As Boolean
        '--------------------------------------------------------------------------------
        Get
            ' True for a parsed table with no nested tables; the FirstIndex test excludes the
            ' root.
            If mintFirstIndex >= 1 AndAlso _
                mcolChildren.Count = 0 Then
                IsTerminate = True
            Else
                IsTerminate = False
            End If
        End Get
    End Property
    '================================================================================
    Public ReadOnly Property Border() As Integer
        '--------------------------------------------------------------------------------
        Get
            Dim strToken As String

            ' The root has no tag, so 0 is returned.
            If mintFirstIndex <= 0 Then Exit Property
            strToken = ParentHTMLItems.RawTokens(mintFirstIndex).ToString()
            strToken = GetTagValue(strToken, "border")
            ' No border attribute counts as border 0.
            If strToken = "" Then strToken = "0"
            Border = CType(strToken, Integer)
        End Get
    End Property
    '================================================================================
    Private Sub msubGetTRTDNumber()
        '--------------------------------------------------------------------------------
        Dim strToken As String

        ' The root spans no tokens, so it counts nothing.
        If mintFirstIndex = 0 AndAlso _
            mintLastIndex = 0 Then Exit Sub
        For lngCount As Long = mintFirstIndex To mintLastIndex
            strToken = ParentHTMLItems.RawTokens(lngCount).ToString()
            If strToken.StartsWith("<TR") Then
                mintTRNumber += 1
            ElseIf strToken.StartsWith("<TD") Then
                mintTDNumber += 1
            End If
        Next lngCount
    End Sub

    '================================================================================
    Public ReadOnly Property IsSmall() As Boolean
        '--------------------------------------------------------------------------------
        Get
            ' Fewer than five <TR tags, for example four rows, counts as small; before
            ' msubGetTRTDNumber runs the count is 0, so every table is small.
            IsSmall = (mintTRNumber < 5)
        End Get
    End Property
    '================================================================================
    Public Sub Clean()
        '--------------------------------------------------------------------------------
        Dim colRawTokens As Collection
        Dim bolOk As Boolean
        Dim intIndex As Integer
        Dim objHTMLTable As HTMLTable
        Dim strToken As String

        Try
            msubGetTRTDNumber()
            ' Only a leaf table with border 0 and under five rows is flattened; the root never
            ' qualifies, so the work starts with its children.
            bolOk = (IsTerminate AndAlso Border = 0 AndAlso IsSmall)
            If bolOk Then
                ' The shared RawTokens collection, so the replacements are seen by every table and
                ' by any later reader of the tokens.
                colRawTokens = ParentHTMLItems.RawTokens
                colRawTokens.Remove(mintFirstIndex)
                ' Remove followed by Add with Before at the same index puts "$CR$" back where the
                ' removed token was. RawTokens keeps its length, so the FirstIndex and LastIndex
                ' held by every other table still point at the right tokens. The last one is added
                ' after the token before it, because it may be the final token.
                colRawTokens.Add("$CR$", , mintFirstIndex)
                colRawTokens.Remove(mintLastIndex)
                colRawTokens.Add("$CR$", , , mintLastIndex - 1)
                ' Inside the table only TR and TD opening and closing tags become "$CR$"; cell
                ' text and other tags stay, so <TABLE><TR><TD>Name</TD></TR></TABLE> leaves Name
                ' between six markers.
                For intIndex = mintFirstIndex + 1 To mintLastIndex - 1
                    strToken = colRawTokens(intIndex).ToString()
                    If strToken.StartsWith("<TR") OrElse strToken.StartsWith("</TR") Then
                    ElseIf strToken.StartsWith("<TD") Then
                    ElseIf strToken.StartsWith("</TD") Then
                    Else
                        Continue For
                    End If
                    ' Same remove-then-insert-before as above, keeping the index of every later
                    ' token.
                    colRawTokens.Remove(intIndex)
                    colRawTokens.Add("$CR$", , intIndex)
                Next intIndex
            Else
                ' A table that is kept is not flattened itself, but its children may be.
                For Each objHTMLTable In mcolChildren
                    objHTMLTable.Clean()
                Next objHTMLTable
            End If
        Catch ex As Exception

        End Try
    End Sub

    '================================================================================
    Public Sub DebugPrint()
        '--------------------------------------------------------------------------------
    End Sub

    '================================================================================
    Public ReadOnly Property IsVertical() As Boolean
        '--------------------------------------------------------------------------------
        Get
        End Get
    End Property
End Class
