' The HTML document part of the Internet Explorer stand-in (namespace mshtml):
' documents, elements and element collections. Pages are parsed by HtmlAgilityPack
' into a tree of wrappers (one per element) that keeps the live form state and
' writes innerHTML/outerHTML the way Internet Explorer 8 did.
Imports System.Text
Imports System.Text.RegularExpressions
Imports HtmlAgilityPack

Namespace mshtml

    ''' <summary>
    ''' Imitates the Internet Explorer HTML document model for pages parsed with HtmlAgilityPack.
    ''' Load builds one wrapper per element and numbers them in document order for all and
    ''' sourceIndex. It then sets the initial form state. The wrappers keep live values and checked
    ''' or selected flags, which innerHTML and outerHTML write back out. Several members that a
    ''' script can set in the real library are read-only here.
    ''' </summary>
    Public Interface IHTMLElementCollection
        ReadOnly Property length() As Integer
        Default ReadOnly Property item(ByVal name As Object, Optional ByVal index As Object = Nothing) As Object
        Function namedItem(ByVal name As String) As Object
        Function tags(ByVal tagName As Object) As Object
    End Interface

    Public Interface HTMLSelectElement
        ReadOnly Property length() As Integer
        Default ReadOnly Property item(ByVal name As Object, Optional ByVal index As Object = Nothing) As Object
    End Interface

    Public Class HTMLDocumentClass
        Private mURL As String = ""
        Friend mRoot As HTMLElementBase
        Private mAll As DispHTMLElementCollection
        Private mFrames As New List(Of HTMLDocumentClass)

        Friend Event Changed()

        ' Parses a page; url is the canonical absolute URL the document reports.
        Friend Shared Function Load(ByVal html As String, ByVal url As String) As HTMLDocumentClass
            Dim hdoc As New HtmlDocument
            Dim d As New HTMLDocumentClass
            Dim top As HTMLElementBase
            Dim list As List(Of HTMLElementBase)
            Dim i As Integer

            ' FORM keeps its children and OPTION its text (the defaults of this HtmlAgilityPack).
            HtmlNode.ElementsFlags("form") = HtmlElementFlag.CanOverlap
            HtmlNode.ElementsFlags.Remove("option")
            hdoc.OptionFixNestedTags = True
            hdoc.LoadHtml(If(html, ""))
            d.mURL = If(url, "")
            ' IE always has an HTML element at the top; make one when the page lacks it.
            top = HTMLElementBase.Create("HTML", d)
            HTMLElementBase.BuildChildren(hdoc.DocumentNode, top)
            d.mRoot = top
            If top.mNodes.Count = 1 AndAlso TypeOf top.mNodes(0) Is HTMLElementBase Then
                If CType(top.mNodes(0), HTMLElementBase).mTag = "HTML" Then
                    d.mRoot = top.mNodes(0)
                    d.mRoot.mParent = Nothing
                End If
            End If
            list = d.mRoot.Elements()
            For i = 0 To list.Count - 1
                list(i).mIndex = i
            Next
            d.mAll = New DispHTMLElementCollection(list)
            ' Initial form state: the last checked radio of a group and the last selected
            ' option of a single select win; a drop-down with nothing selected shows its first option.
            For Each e As HTMLElementBase In list
                If TypeOf e Is HTMLInputElementClass Then
                    CType(e, HTMLInputElementClass).mValue = e.Attr("value")
                    If e.HasAttr("checked") Then CType(e, HTMLInputElementClass).SetChecked(True)
                ElseIf TypeOf e Is HTMLOptionElementClass Then
                    If e.HasAttr("selected") Then CType(e, HTMLOptionElementClass).SetSelected(True)
                End If
            Next
            For Each e As HTMLElementBase In list
                If TypeOf e Is HTMLSelectElementClass Then
                    With CType(e, HTMLSelectElementClass)
                        If .type = "select-one" AndAlso Val(.Attr("size")) <= 1 AndAlso .selectedIndex = -1 AndAlso .length > 0 Then
                            CType(.Options()(0), HTMLOptionElementClass).mSelected = True
                        End If
                    End With
                End If
            Next
            Return d
        End Function

        Public ReadOnly Property URL() As String
            Get
                Return mURL
            End Get
        End Property

        Public ReadOnly Property all() As DispHTMLElementCollection
            Get
                Return mAll
            End Get
        End Property

        ''' <summary>
        ''' Always "complete" in this stub, unlike mshtml, whose readyState also reports the earlier
        ''' loading states while a page loads.
        ''' </summary>
        Public ReadOnly Property ReadyState() As String
            Get
                Return "complete"
            End Get
        End Property

        ' The loaded FRAME/IFRAME documents, in the order of FrameSources (filled by the browser).
        Public ReadOnly Property frames() As List(Of HTMLDocumentClass)
            Get
                ' A plain list of child documents in this stub, unlike mshtml, where frames gives
                ' a frames collection of window objects that can be indexed by number or by name.
                Return mFrames
            End Get
        End Property

        Friend ReadOnly Property Title() As String
            Get
                For Each e As HTMLElementBase In mAll.mList
                    If e.mTag = "TITLE" Then Return e.TextContent()
                Next
                Return ""
            End Get
        End Property

        Friend Function FrameSources() As List(Of String)
            Dim list As New List(Of String)
            For Each e As HTMLElementBase In mAll.mList
                If e.mTag = "FRAME" Or e.mTag = "IFRAME" Then list.Add(e.Attr("src"))
            Next
            Return list
        End Function

        ' One line per form control, as shown in the stand-in window.
        Friend Function ControlLines() As List(Of String)
            Dim list As New List(Of String)
            Dim sel As HTMLSelectElementClass
            Dim i As Integer
            For Each e As HTMLElementBase In mAll.mList
                If TypeOf e Is HTMLInputElementClass Then
                    With CType(e, HTMLInputElementClass)
                        Select Case .type
                            Case "hidden", "submit", "button", "image", "reset"
                            Case "radio", "checkbox"
                                list.Add(If(.checked, "[x] ", "[ ] ") & .name & " = " & .value)
                            Case Else
                                list.Add(.name & " = " & .value)
                        End Select
                    End With
                ElseIf TypeOf e Is HTMLTextAreaElementClass Then
                    With CType(e, HTMLTextAreaElementClass)
                        list.Add(.name & " = " & .value)
                    End With
                ElseIf TypeOf e Is HTMLSelectElementClass Then
                    sel = e
                    i = sel.selectedIndex
                    list.Add(sel.name & " = " & If(i >= 0, sel.Options()(i).TextContent(), ""))
                End If
            Next
            Return list
        End Function

        Friend Sub RaiseChanged()
            RaiseEvent Changed()
        End Sub

        ' What IE does to the page a window leaves: its elements and its frames are gone.
        Friend Sub Unload()
            For Each f As HTMLDocumentClass In mFrames
                If f IsNot Nothing Then f.Unload()
            Next
            mFrames.Clear()
            mAll = New DispHTMLElementCollection(New List(Of HTMLElementBase))
        End Sub
    End Class

    ' Result of all, tags(), children and of a namedItem with several matches.
    Public Class DispHTMLElementCollection
        Implements IHTMLElementCollection, IEnumerable

        Friend mList As List(Of HTMLElementBase)

        Friend Sub New(ByVal list As List(Of HTMLElementBase))
            mList = list
        End Sub

        Public ReadOnly Property length() As Integer Implements IHTMLElementCollection.length
            Get
                Return mList.Count
            End Get
        End Property

        Default Public ReadOnly Property item(ByVal name As Object, Optional ByVal index As Object = Nothing) As Object Implements IHTMLElementCollection.item
            Get
                Return Pick(mList, name, index)
            End Get
        End Property

        Public Function namedItem(ByVal name As String) As Object Implements IHTMLElementCollection.namedItem
            Return Pick(mList, name, Nothing)
        End Function

        Public Function tags(ByVal tagName As Object) As Object Implements IHTMLElementCollection.tags
            Dim list As New List(Of HTMLElementBase)
            For Each e As HTMLElementBase In mList
                If e.mTag = UCase(CStr(tagName)) Then list.Add(e)
            Next
            Return New DispHTMLElementCollection(list)
        End Function

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return mList.GetEnumerator()
        End Function

        ' item(index), item(name) and item(name, index) as IE: a number is a 0-based position;
        ' a name matches name or id, giving Nothing, the element, or a collection.
        Friend Shared Function Pick(ByVal list As List(Of HTMLElementBase), ByVal name As Object, ByVal index As Object) As Object
            Dim found As New List(Of HTMLElementBase)
            Dim i As Integer
            If name Is Nothing Then Return Nothing
            If Not TypeOf name Is String Then
                i = CInt(name)
                If i < 0 Or i >= list.Count Then Return Nothing
                Return list(i)
            End If
            If name = "" Then Return Nothing
            For Each e As HTMLElementBase In list
                If e.Attr("name") = name Or e.Attr("id") = name Then found.Add(e)
            Next
            If index IsNot Nothing Then
                i = CInt(index)
                If i < 0 Or i >= found.Count Then Return Nothing
                Return found(i)
            End If
            If found.Count = 0 Then Return Nothing
            If found.Count = 1 Then Return found(0)
            Return New DispHTMLElementCollection(found)
        End Function
    End Class

    ' Members every element has. Each tag family is a class of its own (PIA names).
    Public Class HTMLElementBase
        Friend mDoc As HTMLDocumentClass
        Friend mTag As String = ""
        Friend mAttrs As New List(Of String())      ' {lower-case name, value or Nothing when bare}
        Friend mNodes As New List(Of Object)        ' child HTMLElementBase or text String
        Friend mParent As HTMLElementBase
        Friend mIndex As Integer

        Private Shared ReadOnly VoidTags As String() = {"AREA", "BASE", "BASEFONT", "BGSOUND", "BR", "COL", "EMBED", "FRAME", "HR", "IMG", "INPUT", "ISINDEX", "KEYGEN", "LINK", "META", "PARAM", "SOURCE", "TRACK", "WBR"}

        Friend Shared Function Create(ByVal tag As String, ByVal doc As HTMLDocumentClass) As HTMLElementBase
            Dim e As HTMLElementBase
            Select Case tag
                Case "INPUT" : e = New HTMLInputElementClass
                Case "SELECT" : e = New HTMLSelectElementClass
                Case "OPTION" : e = New HTMLOptionElementClass
                Case "TEXTAREA" : e = New HTMLTextAreaElementClass
                Case "FORM" : e = New HTMLFormElementClass
                Case "FONT" : e = New HTMLFontElementClass
                Case "TABLE" : e = New HTMLTableClass
                Case "TR" : e = New HTMLTableRowClass
                Case "TD", "TH" : e = New HTMLTableCellClass
                Case "THEAD", "TBODY", "TFOOT" : e = New HTMLTableSectionClass
                Case "A" : e = New HTMLAnchorElementClass
                Case "FRAME" : e = New HTMLFrameElementClass
                Case "IFRAME" : e = New HTMLIFrameClass
                Case "LABEL" : e = New HTMLLabelElementClass
                Case "DIV" : e = New HTMLDivElementClass
                Case "SPAN" : e = New HTMLSpanElementClass
                Case "P" : e = New HTMLParaElementClass
                Case "IMG" : e = New HTMLImgClass
                Case "BODY" : e = New HTMLBodyClass
                Case "HTML" : e = New HTMLHtmlElementClass
                Case Else : e = New HTMLUnknownElementClass
            End Select
            e.mTag = tag
            e.mDoc = doc
            Return e
        End Function

        ' Adds the wrappers and texts of the children of a parsed node to owner.
        Friend Shared Sub BuildChildren(ByVal node As HtmlNode, ByVal owner As HTMLElementBase)
            Dim text As String = ""
            Dim e As HTMLElementBase
            For Each c As HtmlNode In node.ChildNodes
                If c.NodeType = HtmlNodeType.Text Then
                    text &= CType(c, HtmlTextNode).Text
                ElseIf c.NodeType = HtmlNodeType.Element Then
                    owner.AddText(text)
                    text = ""
                    e = Create(c.Name.ToUpperInvariant(), owner.mDoc)
                    For Each a As HtmlAttribute In c.Attributes
                        If Not e.HasAttr(a.Name.ToLowerInvariant()) Then
                            e.mAttrs.Add(New String() {a.Name.ToLowerInvariant(), If(a.QuoteType = AttributeValueQuote.WithoutValue, Nothing, HtmlEntity.DeEntitize(a.Value))})
                        End If
                    Next
                    e.mParent = owner
                    owner.mNodes.Add(e)
                    If e.mTag = "TEXTAREA" Then
                        ' The content is the initial value; a first line break is dropped.
                        CType(e, HTMLTextAreaElementClass).mValue = Regex.Replace(HtmlEntity.DeEntitize(c.InnerHtml), "^\r?\n", "")
                    Else
                        BuildChildren(c, e)
                    End If
                End If
            Next
            owner.AddText(text)
        End Sub

        ' Text as the IE 8 DOM kept it: entities decoded, stray end tags gone, white space
        ' collapsed (not in PRE), white-space-only text dropped. SCRIPT and STYLE stay raw.
        Private Sub AddText(ByVal raw As String)
            Dim t As String
            If raw = "" Then Exit Sub
            If mTag = "SCRIPT" Or mTag = "STYLE" Then
                mNodes.Add(raw)
                Exit Sub
            End If
            t = HtmlEntity.DeEntitize(Regex.Replace(raw, "</[A-Za-z][^>]*>", ""))
            If Ancestor("PRE") Is Nothing And mTag <> "PRE" Then
                t = Regex.Replace(t, "[ \t\r\n\f]+", " ")
                If t = " " Then Exit Sub
            End If
            If t <> "" Then mNodes.Add(t)
        End Sub

        ' The attribute's value; "" when it is absent or has no value.
        Friend Function Attr(ByVal name As String) As String
            For Each a As String() In mAttrs
                If a(0) = name Then Return If(a(1), "")
            Next
            Return ""
        End Function

        Friend Function HasAttr(ByVal name As String) As Boolean
            For Each a As String() In mAttrs
                If a(0) = name Then Return True
            Next
            Return False
        End Function

        Friend Function Ancestor(ByVal tag As String) As HTMLElementBase
            Dim p As HTMLElementBase = mParent
            Do While p IsNot Nothing
                If p.mTag = tag Then Return p
                p = p.mParent
            Loop
            Return Nothing
        End Function

        ' This element and all elements below it, in document order.
        Friend Function Elements() As List(Of HTMLElementBase)
            Dim list As New List(Of HTMLElementBase)
            AddElements(list)
            Return list
        End Function

        Private Sub AddElements(ByVal list As List(Of HTMLElementBase))
            list.Add(Me)
            For Each n As Object In mNodes
                If TypeOf n Is HTMLElementBase Then CType(n, HTMLElementBase).AddElements(list)
            Next
        End Sub

        ' The text below this element, white space collapsed and trimmed.
        Friend Function TextContent() As String
            Dim sb As New StringBuilder
            AddTexts(sb)
            Return Regex.Replace(sb.ToString(), "[ \t\r\n\f]+", " ").Trim(" "c)
        End Function

        Private Sub AddTexts(ByVal sb As StringBuilder)
            For Each n As Object In mNodes
                If TypeOf n Is String Then sb.Append(n) Else CType(n, HTMLElementBase).AddTexts(sb)
            Next
        End Sub

        Public ReadOnly Property tagName() As String
            Get
                Return mTag
            End Get
        End Property

        Public ReadOnly Property parentElement() As HTMLElementBase
            Get
                Return mParent
            End Get
        End Property

        Public ReadOnly Property children() As DispHTMLElementCollection
            Get
                Dim list As New List(Of HTMLElementBase)
                For Each n As Object In mNodes
                    If TypeOf n Is HTMLElementBase Then list.Add(n)
                Next
                Return New DispHTMLElementCollection(list)
            End Get
        End Property

        Public ReadOnly Property sourceIndex() As Integer
            Get
                Return mIndex
            End Get
        End Property

        ''' <summary>
        ''' Does nothing in this stub, and the argument is ignored; mshtml scrolls the page until
        ''' the element is visible.
        ''' </summary>
        Public Sub scrollIntoView(Optional ByVal varargStart As Object = True)
        End Sub

        ''' <summary>
        ''' Read-only in this stub, and so is outerHTML below; in mshtml, assigning either one
        ''' replaces markup in the page.
        ''' </summary>
        Public ReadOnly Property innerHTML() As String
            Get
                Dim sb As New StringBuilder
                WriteInner(sb)
                Return sb.ToString()
            End Get
        End Property

        Public ReadOnly Property outerHTML() As String
            Get
                Dim sb As New StringBuilder
                WriteOuter(sb)
                Return sb.ToString()
            End Get
        End Property

        Friend Sub WriteOuter(ByVal sb As StringBuilder)
            sb.Append("<").Append(mTag)
            WriteAttributes(sb)
            sb.Append(">")
            If Array.IndexOf(VoidTags, mTag) >= 0 Then Exit Sub
            WriteInner(sb)
            sb.Append("</").Append(mTag).Append(">")
        End Sub

        Friend Overridable Sub WriteAttributes(ByVal sb As StringBuilder)
            For Each a As String() In mAttrs
                WriteAttr(sb, a(0), a(1))
            Next
        End Sub

        Friend Overridable Sub WriteInner(ByVal sb As StringBuilder)
            For Each n As Object In mNodes
                If TypeOf n Is HTMLElementBase Then
                    CType(n, HTMLElementBase).WriteOuter(sb)
                ElseIf mTag = "SCRIPT" Or mTag = "STYLE" Then
                    sb.Append(n)
                Else
                    sb.Append(EscapeText(n))
                End If
            Next
        End Sub

        ' name=value with one space before it; simple values unquoted, others in double quotes.
        Friend Shared Sub WriteAttr(ByVal sb As StringBuilder, ByVal name As String, ByVal value As String)
            sb.Append(" ").Append(name)
            If value Is Nothing Then Exit Sub
            If name = "type" Then value = value.ToLowerInvariant()
            sb.Append("=")
            If value = "" OrElse Regex.IsMatch(value, "[\s""'=<>`]") Then
                sb.Append("""").Append(value.Replace("""", "&quot;")).Append("""")
            Else
                sb.Append(value)
            End If
        End Sub

        Friend Shared Function EscapeText(ByVal text As String) As String
            Return text.Replace("&", "&amp;").Replace("<", "&lt;").Replace(">", "&gt;").Replace(ChrW(160), "&nbsp;")
        End Function
    End Class

    ' INPUT and TEXTAREA: a name and a live value.
    Public MustInherit Class HTMLValueElement
        Inherits HTMLElementBase

        Friend mValue As String = ""

        ''' <summary>
        ''' Read-only in this stub, while mshtml also lets a control's name be set.
        ''' </summary>
        Public ReadOnly Property name() As String
            Get
                Return Attr("name")
            End Get
        End Property

        Public Property value() As String
            Get
                Return mValue
            End Get
            Set(ByVal Value As String)
                mValue = If(Value, "")
                mDoc.RaiseChanged()
            End Set
        End Property
    End Class

    Public Class HTMLInputElementClass
        Inherits HTMLValueElement

        Private mChecked As Boolean

        ' Checking a radio unchecks the radios of the same name in the same form.
        Friend Sub SetChecked(ByVal value As Boolean)
            Dim scope As HTMLElementBase = If(Ancestor("FORM"), mDoc.mRoot)
            If value And type = "radio" And name <> "" Then
                For Each e As HTMLElementBase In scope.Elements()
                    If TypeOf e Is HTMLInputElementClass AndAlso e IsNot Me AndAlso CType(e, HTMLInputElementClass).type = "radio" AndAlso e.Attr("name") = name Then
                        CType(e, HTMLInputElementClass).mChecked = False
                    End If
                Next
            End If
            mChecked = value
        End Sub

        Public ReadOnly Property type() As String
            Get
                If Attr("type") = "" Then Return "text"
                Return Attr("type").ToLowerInvariant()
            End Get
        End Property


        Public Property checked() As Boolean
            Get
                Return mChecked
            End Get
            Set(ByVal Value As Boolean)
                SetChecked(Value)
                mDoc.RaiseChanged()
            End Set
        End Property

        ' IE's alias of checked.
        Public Property status() As Boolean
            Get
                Return checked
            End Get
            Set(ByVal Value As Boolean)
                checked = Value
            End Set
        End Property

        ' The live value and checked state replace the ones in the markup.
        Friend Overrides Sub WriteAttributes(ByVal sb As StringBuilder)
            Dim wroteValue As Boolean, wroteChecked As Boolean
            For Each a As String() In mAttrs
                Select Case a(0)
                    Case "value"
                        WriteAttr(sb, "value", mValue)
                        wroteValue = True
                    Case "checked"
                        If mChecked Then WriteAttr(sb, "checked", Nothing)
                        wroteChecked = True
                    Case Else
                        WriteAttr(sb, a(0), a(1))
                End Select
            Next
            If Not wroteValue And mValue <> "" Then WriteAttr(sb, "value", mValue)
            If Not wroteChecked And mChecked Then WriteAttr(sb, "checked", Nothing)
        End Sub
    End Class

    Public Class HTMLTextAreaElementClass
        Inherits HTMLValueElement

        Public ReadOnly Property type() As String
            Get
                Return "textarea"
            End Get
        End Property


        Friend Overrides Sub WriteInner(ByVal sb As StringBuilder)
            sb.Append(EscapeText(mValue))
        End Sub
    End Class

    Public Class HTMLSelectElementClass
        Inherits HTMLElementBase
        Implements HTMLSelectElement, IEnumerable

        Friend Function Options() As List(Of HTMLElementBase)
            Dim list As List(Of HTMLElementBase) = Elements()
            list.RemoveAll(Function(e) e.mTag <> "OPTION")
            Return list
        End Function

        Public ReadOnly Property type() As String
            Get
                Return If(HasAttr("multiple"), "select-multiple", "select-one")
            End Get
        End Property

        Public ReadOnly Property name() As String
            Get
                Return Attr("name")
            End Get
        End Property

        Public ReadOnly Property length() As Integer Implements HTMLSelectElement.length
            Get
                Return Options().Count
            End Get
        End Property

        Default Public ReadOnly Property item(ByVal name As Object, Optional ByVal index As Object = Nothing) As Object Implements HTMLSelectElement.item
            Get
                Return DispHTMLElementCollection.Pick(Options(), name, index)
            End Get
        End Property

        ''' <summary>
        ''' Read-only in this stub, unlike mshtml, where setting selectedIndex selects that option;
        ''' change the selection through value or through an option's selected instead.
        ''' </summary>
        Public ReadOnly Property selectedIndex() As Integer
            Get
                Dim list As List(Of HTMLElementBase) = Options()
                Return list.FindIndex(Function(e) CType(e, HTMLOptionElementClass).mSelected)
            End Get
        End Property

        ' Get: the value of the first selected option. Set: selects the first option with that
        ' value, or nothing (selectedIndex -1) when no option has it.
        Public Property value() As String
            Get
                Dim i As Integer = selectedIndex
                If i < 0 Then Return ""
                Return Options()(i).Attr("value")
            End Get
            Set(ByVal Value As String)
                Dim found As Boolean
                For Each o As HTMLOptionElementClass In Options()
                    o.mSelected = Not found And o.Attr("value") = If(Value, "")
                    If o.mSelected Then found = True
                Next
                mDoc.RaiseChanged()
            End Set
        End Property

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return Options().GetEnumerator()
        End Function
    End Class

    Public Class HTMLOptionElementClass
        Inherits HTMLElementBase

        Friend mSelected As Boolean

        ' Selecting an option of a single select deselects the others.
        Friend Sub SetSelected(ByVal value As Boolean)
            Dim sel As HTMLSelectElementClass = Ancestor("SELECT")
            If value And sel IsNot Nothing Then
                If sel.type = "select-one" Then
                    For Each o As HTMLOptionElementClass In sel.Options()
                        o.mSelected = False
                    Next
                End If
            End If
            mSelected = value
        End Sub

        ''' <summary>
        ''' Read-only in this stub, as is value below; in mshtml both can be set on an option.
        ''' </summary>
        Public ReadOnly Property text() As String
            Get
                Return TextContent()
            End Get
        End Property

        Public ReadOnly Property value() As String
            Get
                Return Attr("value")
            End Get
        End Property

        Public Property selected() As Boolean
            Get
                Return mSelected
            End Get
            Set(ByVal Value As Boolean)
                SetSelected(Value)
                mDoc.RaiseChanged()
            End Set
        End Property

        ' IE 8 order: the other attributes, then the live selected flag, then value.
        Friend Overrides Sub WriteAttributes(ByVal sb As StringBuilder)
            For Each a As String() In mAttrs
                If a(0) <> "value" And a(0) <> "selected" Then WriteAttr(sb, a(0), a(1))
            Next
            If mSelected Then WriteAttr(sb, "selected", Nothing)
            If HasAttr("value") Then WriteAttr(sb, "value", Attr("value"))
        End Sub
    End Class

    Public Class HTMLFontElementClass
        Inherits HTMLElementBase

        Public Property color() As String
            Get
                Return Attr("color")
            End Get
            Set(ByVal Value As String)
                mAttrs.RemoveAll(Function(a) a(0) = "color")
                mAttrs.Add(New String() {"color", If(Value, "")})
            End Set
        End Property
    End Class

    Public Class HTMLFormElementClass : Inherits HTMLElementBase : End Class
    Public Class HTMLTableClass : Inherits HTMLElementBase : End Class
    Public Class HTMLTableRowClass : Inherits HTMLElementBase : End Class
    Public Class HTMLTableCellClass : Inherits HTMLElementBase : End Class
    Public Class HTMLTableSectionClass : Inherits HTMLElementBase : End Class
    Public Class HTMLAnchorElementClass : Inherits HTMLElementBase : End Class
    Public Class HTMLFrameElementClass : Inherits HTMLElementBase : End Class
    Public Class HTMLIFrameClass : Inherits HTMLElementBase : End Class
    Public Class HTMLLabelElementClass : Inherits HTMLElementBase : End Class
    Public Class HTMLDivElementClass : Inherits HTMLElementBase : End Class
    Public Class HTMLSpanElementClass : Inherits HTMLElementBase : End Class
    Public Class HTMLParaElementClass : Inherits HTMLElementBase : End Class
    Public Class HTMLImgClass : Inherits HTMLElementBase : End Class
    Public Class HTMLBodyClass : Inherits HTMLElementBase : End Class
    Public Class HTMLHtmlElementClass : Inherits HTMLElementBase : End Class
    Public Class HTMLUnknownElementClass : Inherits HTMLElementBase : End Class

End Namespace
