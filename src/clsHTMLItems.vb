' Turns HTML tokens fed one at a time into a compact marker stream, then groups that stream into
' clsHTMLItemBlock blocks that pair form fields with their label text. AddToken sends each token
' through mcolTokenFilter. The filter tracks SELECT, LABEL, TEXTAREA, TD and TR nesting in boolean
' fields and records SELECT options, LABEL text and radio groups in sorted lists. It also maps
' layout tags to the markers <BR>, <ABSSEP>, <TR>, </TR> and $CR$. MakeBlocks runs Sweep, splits
' the stream into Blocks and refines them with DivideBlock, SweepBlock and CleanBlocks;
' AdjustBlock, DivideBlock2 and CheckNameAndKeyword work on Blocks once it exists, and Clear
' resets the token lists and nesting flags for a new document.
Option Strict Off
Option Explicit On
Partial Friend Class clsHTMLItems
	
	Private Const ID_PREFIX As String = "ab5id_" ''''id prefix added by aiBar
	
	''' <summary>
	''' Nesting flags set and cleared by mcolTokenFilter as opening and closing tags arrive; they
	''' decide how the text and tags that follow are rewritten.
	''' </summary>
	Private boolInSelect As Boolean
	Private boolInTD As Boolean
	Private boolInTR As Boolean
	Private boolInTextarea As Boolean
    Private mblnInLabel As Boolean
    Public boolKatakanaFurigana As Boolean
	Private boolYearJapan As Boolean
	Private boolAgeFound As Boolean
	
	''' <summary>
	''' While set, the next TABLE tag becomes an absolute separator and the flag is cleared; Clear
	''' does not touch it.
	''' </summary>
	Private mblnFirstTableNotFound As Boolean
	''''''''
	Private colToken As Collection
	Public FillingTags As Collection '''' tag vs. filler  for CSV/XML
	''''''''''''''''''''''' Output Converted documents ''''''''''''''''''
	Public Blocks As Collection
	Public UserInfo As clsUserInfo
	'''''''''''''''''''''''''''''''''''''''''
    Private resdecide(28) As Collection ''''' for choice (select) ''''  
    Private resFill(28) As Boolean ''''  for choice (select) ''''  
	Private cntDecidedBlocks As Integer
	Private sumDecidedBlocks As Integer
	Private aveDecidedBlocks As Integer ''''''''''''for average  for MakeFillingTag)
	''
	Private specialpref As Boolean '''for special treatment of prefecture
	Private flagConvention As Boolean '''''''''''''
    Private optionalziptag As Integer

    Public URL As String = "" '''''''''''' added for length

    ''for mshtml''
    Private mTagNames As Collection
    Private mTagNameTable As Collection '''''' tagName index table
    Private mcolRawTokens As Collection ''''raw tokens by htmldocObj
    ''''''''''''''''''''''''''''''''''''''''''
    Private mobjHTMLSelectionCur As HTMLSelection
    ''' <summary>
    ''' SELECT elements keyed by their name attribute, each holding the option texts seen inside it.
    ''' </summary>
    Private mcolHTMLSelctions As New SortedList
    Private mobjHTMLLabelCur As HTMLLabel ''''' currently working on
    ''' <summary>
    ''' Labels keyed by label ID, so repeated LABEL tags with one ID share an entry.
    ''' </summary>
    Private mcolHTMLLabels As New SortedList ''''List of HTMLLabels

    ''' <summary>
    ''' Radio groups keyed by the name attribute, one HTMLRadio per group.
    ''' </summary>
    Private mcolHTMLRadioes As New SortedList ''''List of HTMLInputRadio
   
    Private mintMyIDCount As Integer '''''' for setting my IDs to LABEL tags
    ''''for mshtml'''''
    Public Sub Clear()
        boolInSelect = False
        boolInTD = False
        boolInTR = False
        boolInTextarea = False
        mblnInLabel = False
        boolKatakanaFurigana = False
        boolYearJapan = False
        boolAgeFound = False

        colToken = New Collection
        Blocks = Nothing

        FillingTags = New Collection

        mcolRawTokens = New Collection ''''raw tokens by htmldocObj
        ''''''''''''''''''''''''''''''''''''''''''

        mobjHTMLSelectionCur = Nothing
        ' The lists are replaced with new objects rather than emptied, so a list obtained earlier
        ' through a property keeps its old contents.
        mcolHTMLSelctions = New SortedList
        mobjHTMLLabelCur = Nothing ''''' currently working on
        mcolHTMLLabels = New SortedList ''''List of HTMLLabels
        mintMyIDCount = 0
        mcolHTMLRadioes = New SortedList ''''List of HTMLInputRadio
       
    End Sub
    ''''for mshtml
    Public ReadOnly Property RawTokens() As Collection
        Get
            RawTokens = mcolRawTokens
        End Get
    End Property
    Public ReadOnly Property HTMLSelect() As SortedList
        Get
            HTMLSelect = mcolHTMLSelctions
        End Get
    End Property
    Public ReadOnly Property HTMLLabels() As SortedList
        Get
            HTMLLabels = mcolHTMLLabels
        End Get
    End Property
    Public ReadOnly Property HTMLRadioes() As SortedList
        Get
            HTMLRadioes = mcolHTMLRadioes
        End Get
    End Property
    ''' <summary>
    ''' The counter is incremented before use, so after Clear the IDs run ab5id_1, ab5id_2 and so
    ''' on.
    ''' </summary>
    Private Function mstrGetMyID() As String
        ''''get my ID
        mintMyIDCount = mintMyIDCount + 1
        mstrGetMyID = ID_PREFIX & mintMyIDCount.ToString
    End Function
    ''' <summary>
    ''' Keeps references to the caller's collections rather than copies.
    ''' </summary>
    Public Sub SetTagNameCollections(ByVal vobjTagNames As Collection, ByVal vobjTagNameTable As Collection)
        mTagNames = vobjTagNames
        mTagNameTable = vobjTagNameTable
    End Sub
    ''' <summary>
    ''' Stores the filter's results in colToken. Empty results are discarded, and a $CR$ is skipped
    ''' when the last stored token is already $CR$, so a &lt;TD&gt; inside a row followed by a
    ''' &lt;BR&gt; inside that cell leaves one $CR$. A $CR$ arriving while colToken is empty is
    ''' kept.
    ''' </summary>
    Public Sub AddToken(ByVal token As String)
        Dim col As Collection
        col = mcolTokenFilter(token)
        If IsNothing(col) = True Then
            Exit Sub
        End If
        For i As Integer = 1 To col.Count
            Dim tk1, tk As String
            tk = col.Item(i)
            If tk = "" Then
                '''''''''''''''''''''''''''''''''''''
            ElseIf tk = "$CR$" And colToken.Count > 0 Then
                tk1 = colToken.Item(colToken.Count)
                If tk1 <> "$CR$" Then
                    colToken.Add(tk)
                End If
            Else
                colToken.Add(tk)
            End If
        Next
    End Sub
    ''' <summary>
    ''' Rewrites one token into a one-item collection and updates the nesting state. Text keeps its
    ''' value unless it sits in a SELECT or TEXTAREA. Tags become a layout marker, an empty string
    ''' that AddToken discards, or the token itself for SELECT, TEXTAREA and INPUT tags other than
    ''' hidden, submit, reset and image.
    ''' </summary>
    Private Function mcolTokenFilter(ByVal token As String) As Collection
        Dim scr, tagName, buf, sub_ As String
        Dim col As Collection
        Dim iLoc As Integer
        Dim strID As String
        col = New Collection
        '''' scr=screened token
        scr = token
        sub_ = ""
        Dim s As String
        ''
        If token.StartsWith("<") = False Then ''''text 
            ' Text inside a SELECT is an option: it is stored on the current HTMLSelection and
            ' normally removed from the stream, while the keyword checks below give the SELECT a
            ' kind through SetSpecial.
            If boolInSelect Then
                scr = ""
                Dim selitem As HTMLSelectionItem
                selitem = New HTMLSelectionItem
                selitem.SetData(RemoveSpaces(token))
                mobjHTMLSelectionCur.Add(selitem)
                ''
                If InStr(token, "東") > 0 Then
                    s = RemoveSpaces(token)
                    If InStr(s, "東京") > 0 Then
                        SetSpecial("SELECT", "pref")
                        scr = "$CR$"
                    End If
                ElseIf InStr(token, "北") > 0 Then
                    s = RemoveSpaces(token)
                    If InStr(s, "北海道") > 0 Then
                        SetSpecial("SELECT", "pref")
                        scr = "$CR$"
                    End If
                ElseIf InStr(token, "昭") > 0 Then ''''for "昭和" Year
                    s = RemoveSpaces(token)
                    If InStr(s, "昭和") > 0 Then
                        SetSpecial("SELECT", "yeartype")
                        scr = "$CR$"
                    End If
                ElseIf InStr(token, "生年月日") > 0 Then
                    SetSpecial("SELECT", "birthtype")
                ElseIf InStr(token, "docomo.ne.jp") > 0 Then
                    SetSpecial("SELECT", "mobileemail")
                ElseIf InstrMulti(token, "12", "１２") > 0 Then
                    SetSpecial("SELECT", "monthtype")
                ElseIf InstrMulti(token, "13", "１３") > 0 Then
                    msubRemoveSpecial("SELECT", "monthtype")
                    SetSpecial("SELECT", "daytype")
                ElseIf InstrMulti(token, "32", "３２") > 0 Then
                    msubRemoveSpecial("SELECT", "daytype")
                ElseIf IsAgeString(token) = True Then
                    SetSpecial("SELECT", "age")
                    boolAgeFound = True
                End If
            End If
            ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
            If mblnInLabel Then
                mobjHTMLLabelCur.Add(token)
            End If
            '''for mshtml'''''''''''''''''''
            If boolInTextarea Then
                scr = ""
            End If
            ''''''''''''''''''
            col.Add(scr)
            Return col
        End If
        '''for Tags
        buf = Mid(token, 2, Len(token) - 2)
        iLoc = InStr(buf, " ")
        If iLoc > 0 Then
            tagName = Left(buf, iLoc - 1)
        Else
            tagName = buf
        End If
        ''''''''''''''''''''''''''''''''
        If boolInSelect Then
            ''''when in SELECT
            If tagName = "/SELECT" Then
                boolInSelect = False
                mobjHTMLSelectionCur = Nothing
            ElseIf InStr(token, "東") > 0 Then
                s = RemoveSpaces(token)
                If InStr(s, "東京") > 0 Then
                    SetSpecial("SELECT", "pref")
                End If
            ElseIf InStr(token, "昭") > 0 Then ''''for "昭和" Year
                s = RemoveSpaces(token)
                If InStr(s, "昭和") > 0 Then
                    SetSpecial("SELECT", "yeartype")
                End If
            ElseIf IsAgeString(token) Then
                SetSpecial("SELECT", "age")
                boolAgeFound = True
            End If
            scr = ""
            col.Add(scr)
            Return col
            ''''''''''''''''
        End If
        strID = ""
        ''''following values for ID or NAME in <LABEL htm_id='' for='' >
        '''''' 2006/03/20
        Select Case tagName
            Case "FIELDSET"
                ''''''''''' For old form
                scr = "<TR>"
                ''''''''''''''''''''''''
            Case "/FIELDSET"
                ''''''''''' For old form
                scr = "</TR>"
                ''''''''''''''''''''''''
            Case "BR" ''''
                ''''''''''' for cell
                If boolInTD = True Then
                    scr = "$CR$"
                Else
                    scr = "<BR>"
                End If
                ''''''''''''''''''''''''
            Case "INPUT"
                'incomplete
                'no support for userdefined buttons
                buf = GetTagValue(token, "type")
                ' Radio buttons are grouped by their name attribute; the first radio with a given
                ' name creates the HTMLRadio and later ones join it. The radio token stays in the
                ' stream.
                If buf = "radio" Then
                    strID = GetTagValue(token, "name")
                    If mcolHTMLRadioes.ContainsKey(strID) Then
                        Dim objHTMLRadio As HTMLRadio
                        objHTMLRadio = mcolHTMLRadioes.Item(strID)
                        objHTMLRadio.Add(token)
                    Else
                        Dim objHTMLRadio As New HTMLRadio(strID)
                        mcolHTMLRadioes.Add(strID, objHTMLRadio)
                        objHTMLRadio.Add(token)
                    End If
                Else
                    Select Case buf
                        Case "hidden", "submit", "reset", "image"
                            ''''''
                            scr = ""
                    End Select
                End If
            ' The SELECT tag stays in the stream and switches on the option-collecting mode
            ' handled at the top of this function.
            Case "SELECT"
                ''''''''''''''''''''''''''''
                boolInSelect = True
                mobjHTMLSelectionCur = New HTMLSelection
                mobjHTMLSelectionCur.Text = token
                strID = GetTagValue(token, "name")
                ' The first SELECT with a name is kept; a later one with the same name, or a second
                ' one without a name, is not listed. The SELECT tag itself stays in the stream.
                If Not mcolHTMLSelctions.ContainsKey(strID) Then mcolHTMLSelctions.Add(strID, mobjHTMLSelectionCur)
            ' A LABEL whose ID is already listed reuses that HTMLLabel, so the text of both
            ' accumulates; the label tags themselves are removed from the stream.
            Case "LABEL"
                ''''''''''''''''''''''''''''
                mblnInLabel = True
                strID = HTMLLabel.GetID(token)
                If mcolHTMLLabels.ContainsKey(strID) Then
                    mobjHTMLLabelCur = mcolHTMLLabels.Item(strID)
                Else
                    mobjHTMLLabelCur = New HTMLLabel(token)
                    mcolHTMLLabels.Add(mobjHTMLLabelCur.ID, mobjHTMLLabelCur)
                End If
                scr = ""
            Case "/LABEL"
                mblnInLabel = False
                ''''''''''''''''''''''''''''
                mobjHTMLLabelCur = Nothing ''''''
                scr = ""
                '''''for mshtml
            Case "TEXTAREA"
                boolInTextarea = True
            Case "/TEXTAREA"
                boolInTextarea = False
                scr = ""
                ''
                ''''''''''''''''''''''''''
            Case "HR"
                scr = "<ABSSEP>"
            Case "TABLE"
                If mblnFirstTableNotFound Then
                    mblnFirstTableNotFound = False
                    scr = "<ABSSEP>"
                Else
                    scr = "<BR>"
                End If
            Case "/TABLE", "DIV"
                'if the script handles <DIV></DIV> then punctuation
                'in that style will be created
                scr = "<BR>"
            Case "/DIV"
                scr = "<BR>"
            Case "/CENTER"
                'end of CENTER
                scr = "<BR>"
            Case "P"
                scr = "<BR>"
            Case "/P"
                scr = "<BR>"
            Case "DT"
                'title of DD <dt>item<dd>description<dt>item2
                scr = "<BR>"
            Case "H1", "H2", "H3", "H4", "H5", "H6", "H7", "H8", "H9"
                scr = "<BR>"
            Case "LI"
                scr = "<BR>"
            Case "/LI"
                scr = "<BR>"
            Case "TH"
                'handles as cell
                scr = "<BR>"
            Case "/BLOCKQUOTE"
                scr = "<BR>"
                '''''''for mshtml
            Case "TD"
                boolInTD = True
                If boolInTR = True Then  ''' cell of a table
                    scr = "$CR$"
                ElseIf InStr(token, "height") > 0 Then ''''mostlisely a separator
                    scr = "$CR$"
                Else
                    scr = ""
                End If
            Case "TR"
                boolInTR = True
                scr = "<TR>"
            Case "/TR"
                ''''for mshtml
                boolInTR = False
                scr = "</TR>"
            Case "/TD"
                boolInTD = False
                scr = "$CR$"
            Case "A"
                ''''''''''''''''''''''
                scr = ""
                ''''''''''''
            Case Else
                ''''''can be same format as annother tag''''''''''''''''''
                scr = ""
        End Select
        ''''end of ''''''''''for '''''''''''''''''''''''''''''''''''''''
        col.Add(scr)
        Return col
    End Function
    '''''''''''' for TABLE 9 / rowspan see below  RowNum +''''do not put this off before the followings
    Public Sub Sweep()
        ''De premier filtrage avec retour chariot'''''''''''
        Dim oldtk, tk As String
        Dim i, mx As Integer
        Dim col As Collection
        col = New Collection
        If colToken.Count = 0 Then Exit Sub
        '''''''for make blocks later(MSHTML)
        oldtk = "<BR>"
        ' The <BR> is also inserted at the front of colToken, so the loop from index 2 visits
        ' every original token and the first one is compared against a block start.
        colToken.Add(oldtk, , 1)
        col.Add(oldtk)
        ''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        mx = colToken.Count
        For i = 2 To mx
            tk = colToken.Item(i)
            If oldtk = "<BR>" AndAlso tk = "<BR>" Then
                '''''
            ElseIf Not oldtk.StartsWith("<") AndAlso tk = "$CR$" Then
                oldtk = oldtk & tk
                col.Remove(col.Count)
                col.Add(oldtk)
            ElseIf Not oldtk.StartsWith("<") AndAlso _
                         Not tk.StartsWith("<") Then
                If InStr(oldtk, "$CR$") > 0 Then
                    col.Add(tk)
                    oldtk = tk
                Else
                    oldtk = oldtk & tk
                    col.Remove(col.Count)
                    col.Add(oldtk)
                End If
            Else
                col.Add(tk)
                oldtk = tk
            End If
        Next
        ''''
        ''''''''''''''ajusting remainings''''''''''''''''''''''''''''''''
        If col(col.Count) = "<BR>" Then
            col.Remove(col.Count)
        End If
        colToken = col
    End Sub
    ''''for new algorhythm''
    Public Sub SweepBlock()
        ''with ajusting remainings^^'''''''''''
        Dim tk2 As clsHTMLItemBlock
        Dim tk, mx As Integer
        Dim bln As Boolean
        Dim col As Collection
        col = New Collection
        If Blocks.Count = 0 Then Exit Sub
        tk2 = Blocks.Item(1)
        col.Add(tk2) ''''''''''' the first item
        mx = Blocks.Count
        For tk = 2 To mx
            Dim tk1 As clsHTMLItemBlock
            tk1 = Blocks.Item(tk)
            bln = False
            '''''''' RULE ^0+ ''''''''''
            If tk1.GetSpecial("") <> "" Then
                bln = False
            End If
            ' Absolute separators and blocks holding row markers are not merged here.
            If tk2.AbsoluteSeparater OrElse tk1.AbsoluteSeparater Then
                bln = False ''''''''''''absoluteseparetor is not to be catted
            ElseIf tk2.IsTRBlock() OrElse tk1.IsTRBlock() Then
                bln = False ''''''TR tags are not to be catted
                ''''''''''' for example ''''''''''
            ElseIf tk2.HasTag = True _
                AndAlso tk2.HasOnlySelectableTags = False _
                AndAlso tk2.HasExample = False _
                AndAlso tk1.IsExample = True Then
                bln = True
                
            ElseIf tk2.HasTag = True _
                AndAlso tk2.HasOnlySelectableTags = False _
                AndAlso tk1.IsInputText Then
                bln = False '''''''''''''''

            ElseIf tk2.HasTag = False _
                AndAlso tk2.IsInputText _
                AndAlso tk1.HasOnlySelectableTags = True Then
                ''''no catenation''''
                bln = False
                '''''''''''''''''''''''''''''''''''
            ElseIf tk2.HasText AndAlso tk2.HasTag = False Then
                If tk1.HasTag Then ''''''''label + Tag''''''''
                    bln = True
                ElseIf tk1.HasText Then
                    bln = True
                    '''cat
                Else
                    bln = False
                    '''''''''''''
                End If
            ElseIf tk2.HasTag = True _
                    AndAlso GetName(tk2) = GetName(tk1) Then
                bln = True
            Else
                bln = False
            End If
            '''''''''''
            ''End of 0+''''
            ''''''''beginning of CAT''''''
            If bln = True Then
                tk2.CatBlock(tk1)
            Else
                col.Add(tk1)
                tk2 = tk1
            End If
        Next
        '''''''''''''''
        If col(col.Count).HasTag = False Then
            col.Remove(col.Count)
        End If
        Blocks = col
    End Sub
    ''' <summary>
    ''' When Divide returns a new block, it is inserted right after the current one. Because the
    ''' loop rereads Blocks.Count and advances by one, the new block is examined next and may be
    ''' split again.
    ''' </summary>
    Public Sub DivideBlock()
        Dim blk, blk1 As clsHTMLItemBlock
        Dim i As Integer
        ''
        Dim col As Collection
        col = New Collection
        Dim s As String = ""
        If Blocks.Count = 0 Then Exit Sub
        '''''
        i = 1
        Do While i <= Blocks.Count
            s = "---"
            blk = Blocks.Item(i)
            blk1 = blk.Divide
            If Not blk1 Is Nothing Then
                '''''''''''''''''''''''''''''''''''''''''''
                Blocks.Add(blk1, , , i)
            End If
            i = i + 1
        Loop
        ''''
    End Sub
    ''' <summary>
    ''' Uses the same insertion loop as DivideBlock, but splits with Divide20.
    ''' </summary>
    Public Sub DivideBlock2()
        Dim blk, blk1 As clsHTMLItemBlock
        Dim i As Integer
        ''
        If Blocks.Count = 0 Then
            ''''don nothing
        Else
            i = 1
            Do While i <= Blocks.Count
                blk = Blocks.Item(i)

                blk1 = blk.Divide20 '''''''''''''''''''''''
                If Not blk1 Is Nothing Then
                    '''''''''''''''''''''''''''''''''''''''''''
                    Blocks.Add(blk1, , , i)
                End If
                i = i + 1
            Loop
        End If
        '''''''''''''
    End Sub
    ''' <summary>
    ''' Works in three passes. First, Adjust shows each block its successor. Next, any block Adjust2
    ''' returns is inserted right after and then visited by the same loop. Last, a backward pass
    ''' moves a block's tokens into its predecessor, calls Check on the predecessor and removes the
    ''' absorbed block.
    ''' </summary>
    Public Sub AdjustBlock()
        Dim blk, blk1, blk2 As clsHTMLItemBlock
        Dim bln As Boolean
        Dim i As Integer
        ''
        If Blocks.Count = 0 Then
            ''''don nothing
        Else
            Dim q As Long ''''cnt in collection on Blocks.Item
            i = 1
            Do While i < Blocks.Count
                blk = Blocks.Item(i)
                blk2 = Blocks.Item(i + 1)
                blk.Adjust(blk2)
                i = i + 1
            Loop
            i = 1
            Do While i <= Blocks.Count
                blk = Blocks.Item(i)
                blk1 = blk.Adjust2
                If Not blk1 Is Nothing Then
                    '''''''''''''''''''''''''''''''''''''''''''
                    Blocks.Add(blk1, , , i)
                End If
                i = i + 1
            Loop
            ' Walking from the end means removing the block at i+1 never shifts a block still to
            ' be visited, and a block that has just absorbed its successor can itself be absorbed
            ' by the block before it on the next step.
            For i = Blocks.Count - 1 To 1 Step -1
                ''''test after adjust
                bln = False
                blk = Blocks.Item(i)
                blk2 = Blocks.Item(i + 1)
                ' Merging happens when a field block is followed by a tagless example block, or
                ' when the predecessor accepts the next text-only block.
                If blk.HasTag = True _
                   AndAlso blk.HasOnlySelectableTags = False _
                   AndAlso blk2.HasTag = False _
                   AndAlso blk2.IsExample = True Then
                    Dim s1 As String = blk.AllTextWitHint '''''
                    Dim s2 As String = blk2.AllTextWitHint
                    bln = True
                ElseIf blk2.HasTag = False Then ''''''''''''''
                    If blk.AcceptNextTextBlock(blk2) Then
                        bln = True
                    End If
                End If
                If bln Then
                    ' Tokens are copied one by one into blk's own colToken, and then Check is
                    ' called with no previous block.
                    For q = 1 To blk2.colToken.Count
                        Dim tk As String = CType(blk2.colToken.Item(q), String)
                        blk.colToken.Add(tk)
                    Next q
                    blk.Check(Nothing)
                    Blocks.Remove(i + 1)
                End If
            Next i
        End If
        '''''''''''''
    End Sub
    '''''''''''' for TABLE 9 / rowspan see above  RowNum -

    Public Sub MakeBlocks()
        '''for MSHTML    make blocks
        Dim i, count As Integer
        Dim blk As clsHTMLItemBlock
        Dim bln As Boolean
        Dim tk As String
        ' Sweep leaves <BR> as the first token, so the loop below creates a block before any other
        ' token is handled.
        Sweep()
        ''''''
        Blocks = New Collection
        ''''
        tk = ""
        bln = False
        '''''
        With colToken
            ' The closing <BR> flushes the last open block into Blocks.
            .Add("<BR>")
            count = .Count
            For i = 1 To count
                tk = .Item(i)
                ''''''''''for block handling' split into blocks
                If tk = "<TR>" Then
                    ''''''''''
                    blk.AddToken("$TR$")
                ElseIf tk = "</TR>" Then
                    blk.AddToken("$/TR$")
                    ''''''''''
                    Blocks.Add(blk)
                    blk = New clsHTMLItemBlock(Me)
                ElseIf tk = "<BR>" Then
                    If IsNothing(blk) = False Then
                        Blocks.Add(blk)
                    End If

                    blk = New clsHTMLItemBlock(Me)
                ElseIf tk = "<ABSSEP>" Then
                    If IsNothing(blk) = False Then
                        blk.AbsoluteSeparater = True
                        Blocks.Add(blk)
                    End If

                    blk = New clsHTMLItemBlock(Me)
                Else
                    If IsNothing(blk) = False Then
                        blk.AddToken(tk)
                    End If

                End If
                ''''''end of split into blocks
            Next
        End With
        DivideBlock() ''''previously ''64-ji''
        SweepBlock()

        CleanBlocks()

    End Sub
    ''''adapt for inheritance
    Private Function GetName(ByRef block As clsHTMLItemBlock) As String
        Dim txt As String
        Dim i As Integer
        Dim col As Collection
        If block.HasTag = False Then
            Exit Function
        End If
        txt = ""
        col = block.colToken
        For i = 1 To col.Count
            ''''search the first tag''''''''''''
            txt = col.Item(i)
            If txt.StartsWith("<") Then
                GetName = GetTagValue(txt, "name")
                Exit Function
            End If
        Next i
        col = Nothing
    End Function

    ''' <summary>
    ''' Calls Check on each block in order, passing the block before it; the first block gets
    ''' Nothing. Blocks must already have been built by MakeBlocks.
    ''' </summary>
    Public Sub CheckNameAndKeyword()
        Dim i As Integer
        Dim mx As Integer
        Dim blk1, blk2 As clsHTMLItemBlock
        mx = Blocks.Count
        blk1 = Nothing
        ''''for 1st itme'''''''''''
        For i = 1 To mx

            ''''''''''''''''
            blk2 = blk1
            blk1 = Blocks.Item(i)
            blk1.Check(blk2)
            ''''''''''''''''
        Next i
    End Sub

End Class
