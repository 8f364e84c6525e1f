' Stands in for the browser engine's document model (WinForms' HtmlDocument, HtmlElement, HtmlWindow and their
' collections), kept over the HTML text of the stand-in WebBrowser (see WebBrowser.vb). Elements are found by reading
' the tags of the text; changing one (InnerHtml, AppendChild, SetAttribute) rewrites the text and the page shown.
' DomDocument and DomElement give the objects themselves; the DOM names the program reaches through them late-bound
' (body, documentElement, parentWindow, activeElement, selection, offsetHeight, scrollHeight, styleSheet, cssText,
' ...) are members here too.
Imports System.Net
Imports System.Text
Imports System.Text.RegularExpressions

Public Class HtmlDocument
    ''' <summary>Comments and declarations, tags (1 slash, 2 name, 3 attributes), text.</summary>
    Private Shared ReadOnly TokenRegex As New Regex("<!--[\s\S]*?-->|<![^>]*>|<(/?)([A-Za-z][\w:-]*)([^>]*)>|[^<]+|<")
    Private Shared ReadOnly VoidTags As String() = {"AREA", "BASE", "BR", "COL", "HR", "IMG", "INPUT", "LINK", "META", "PARAM"}
    Private Shared ReadOnly LineTags As String() = {"P", "DIV", "TR", "TABLE", "LI", "UL", "OL", "H1", "H2", "H3", "H4", "H5", "H6", "HR", "PRE", "BLOCKQUOTE", "DT", "DD"}

    Friend ReadOnly Browser As WebBrowser
    Friend Html As String = String.Empty
    ''' <summary>True from OpenNew or a first Write until the next page loads; a Write into a loaded page starts a new one.</summary>
    Friend Writing As Boolean
    Private Elements As HtmlElementCollection
    ''' <summary>Start, end (in the shown text) and address of each link.</summary>
    Private ReadOnly Links As New List(Of Tuple(Of Integer, Integer, String))
    ''' <summary>Where each tag of the HTML (by its index) falls in the shown text.</summary>
    Private ReadOnly TagPlaces As New Dictionary(Of Integer, Integer)

    Friend Sub New(ByVal Browser As WebBrowser)
        Me.Browser = Browser
    End Sub

    Friend Sub Load(ByVal NewHtml As String)
        Writing = False
        SetHtml(NewHtml)
    End Sub

    Friend Sub SetHtml(ByVal NewHtml As String)
        Html = If(NewHtml, String.Empty)
        Elements = Nothing
        ' Mono's TextBox fails to take new text while some is selected, and selects all of new text when focused.
        Browser.Select(0, 0)
        Dim FontCss As String = Nothing
        Browser.Text = PlainText(Html, Links, TagPlaces, FontCss)
        Browser.Select(0, 0)
        Browser.PageFontSet(FontCss)
    End Sub

    ''' <summary>Replaces Length characters of the HTML at Start.</summary>
    Friend Sub Splice(ByVal Start As Integer, ByVal Length As Integer, ByVal NewText As String)
        SetHtml(Html.Substring(0, Start) & NewText & Html.Substring(Start + Length))
    End Sub

    Public Sub Write(ByVal text As String)
        If Not Writing Then Html = String.Empty
        Writing = True
        SetHtml(Html & text)
    End Sub

    Public Function OpenNew(ByVal replaceInHistory As Boolean) As HtmlDocument
        Writing = True
        SetHtml(String.Empty)
        Return Me
    End Function

    ''' <summary>Copy, SelectAll and Unselect act on the shown text.</summary>
    Public Function ExecCommand(ByVal command As String, ByVal showUI As Boolean, ByVal value As Object) As Boolean
        Select Case command.ToLowerInvariant
            Case "copy"
                If Browser.SelectionLength > 0 Then Browser.Copy()
            Case "selectall"
                Browser.SelectAll()
            Case "unselect"
                Browser.Select(Browser.SelectionStart, 0)
            Case Else
                Return False
        End Select
        Return True
    End Function

    Public ReadOnly Property DomDocument As Object
        Get
            Return Me
        End Get
    End Property

    ''' <summary>Every element, in the order of the HTML. Like a browser's, a page without html or body tags has both.</summary>
    Public ReadOnly Property All As HtmlElementCollection
        Get
            If Elements IsNot Nothing Then Return Elements
            Elements = New HtmlElementCollection
            Dim OpenElements As New List(Of HtmlElement)
            For Each M As Match In TokenRegex.Matches(Html)
                If Not M.Groups(2).Success Then Continue For
                Dim Name As String = M.Groups(2).Value.ToUpperInvariant
                If M.Groups(1).Value = "/" Then
                    ' A closing tag also closes the elements opened inside and left open.
                    Dim I As Integer = OpenElements.FindLastIndex(Function(x) x.TagName = Name)
                    If I < 0 Then Continue For
                    For J As Integer = OpenElements.Count - 1 To I Step -1
                        OpenElements(J).CloseStart = M.Index
                        OpenElements(J).CloseEnd = If(J = I, M.Index + M.Length, M.Index)
                    Next
                    OpenElements.RemoveRange(I, OpenElements.Count - I)
                Else
                    Dim El As New HtmlElement(Me, Name, M.Groups(3).Value, M.Index, M.Index + M.Length)
                    If OpenElements.Count > 0 Then OpenElements(OpenElements.Count - 1).Children.Add(El)
                    Elements.Add(El)
                    If Array.IndexOf(VoidTags, Name) < 0 AndAlso Not M.Groups(3).Value.EndsWith("/") Then OpenElements.Add(El)
                End If
            Next
            For Each El As HtmlElement In OpenElements
                El.CloseStart = Html.Length
                El.CloseEnd = Html.Length
            Next
            For Each Name As String In {"BODY", "HTML"}
                If Not Elements.Exists(Function(x) x.TagName = Name) Then
                    Dim El As New HtmlElement(Me, Name, String.Empty, 0, 0) With {.CloseStart = Html.Length, .CloseEnd = Html.Length}
                    Elements.Insert(0, El)
                End If
            Next
            Return Elements
        End Get
    End Property

    Public Function GetElementsByTagName(ByVal tagName As String) As HtmlElementCollection
        Dim Found As New HtmlElementCollection
        Found.AddRange(All.FindAll(Function(x) String.Equals(x.TagName, tagName, StringComparison.OrdinalIgnoreCase)))
        Return Found
    End Function

    ''' <summary>A new element, outside the page until appended.</summary>
    Public Function CreateElement(ByVal elementTag As String) As HtmlElement
        Return New HtmlElement(Me, elementTag.ToUpperInvariant, String.Empty, -1, -1)
    End Function

    Public ReadOnly Property Body As HtmlElement
        Get
            Return GetElementsByTagName("BODY")(0)
        End Get
    End Property

    ''' <summary>Nothing on the page takes input here, so the body is the active element.</summary>
    Public ReadOnly Property ActiveElement As HtmlElement
        Get
            Return Body
        End Get
    End Property

    Public ReadOnly Property Window As HtmlWindow
        Get
            Return New HtmlWindow(Me)
        End Get
    End Property

    ''' <summary>DOM name, reached late-bound through DomDocument.</summary>
    Public ReadOnly Property DocumentElement As HtmlElement
        Get
            Return GetElementsByTagName("HTML")(0)
        End Get
    End Property

    ''' <summary>DOM name, reached late-bound through DomDocument.</summary>
    Public ReadOnly Property ParentWindow As HtmlWindow
        Get
            Return Window
        End Get
    End Property

    ''' <summary>DOM name, reached late-bound through DomDocument: its Type is "Text" while text is selected, else "None".</summary>
    Public ReadOnly Property Selection As WebBrowserStandIn.HtmlSelection
        Get
            Return New WebBrowserStandIn.HtmlSelection(If(Browser.SelectionLength > 0, "Text", "None"))
        End Get
    End Property

    ''' <summary>The address of the link at character Index of the shown text, or Nothing.</summary>
    Friend Function LinkAt(ByVal Index As Integer) As String
        Dim Link As Tuple(Of Integer, Integer, String) = Links.Find(Function(x) Index >= x.Item1 AndAlso Index < x.Item2)
        Return If(Link Is Nothing, Nothing, Link.Item3)
    End Function

    ''' <summary>Where the tag at HtmlIndex falls in the shown text.</summary>
    Friend Function TextIndexOf(ByVal HtmlIndex As Integer) As Integer
        Dim Index As Integer
        Return If(TagPlaces.TryGetValue(HtmlIndex, Index), Index, 0)
    End Function

    ''' <summary>
    ''' The text of Html as shown: tags dropped, entities decoded, white space joined; a line for each break, row,
    ''' paragraph or other block, a tab before each table cell after the first; no text of style, script or title.
    ''' Links and TagPlaces are filled when given. FontCss gets the CSS declarations of the class, with a font-size,
    ''' that holds most of the text (the page is shown in that one font), or Nothing.
    ''' </summary>
    Friend Shared Function PlainText(ByVal Html As String, Optional ByVal Links As List(Of Tuple(Of Integer, Integer, String)) = Nothing,
            Optional ByVal TagPlaces As Dictionary(Of Integer, Integer) = Nothing, Optional ByRef FontCss As String = Nothing) As String
        Dim Out As New StringBuilder
        Dim Hidden As String = Nothing
        Dim LinkStart As Integer = -1
        Dim Href As String = Nothing
        Dim FontRules As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
        Dim OpenTags As New List(Of Tuple(Of String, String))  ' name and font class of each open element
        Dim CharsByClass As New Dictionary(Of String, Integer)
        If Links IsNot Nothing Then Links.Clear()
        If TagPlaces IsNot Nothing Then TagPlaces.Clear()
        Dim AtLineStart As Func(Of Boolean) = Function() Out.Length = 0 OrElse Out(Out.Length - 1) = vbLf
        For Each M As Match In TokenRegex.Matches(Html)
            If M.Value.StartsWith("<!") Then Continue For
            If Not M.Groups(2).Success Then
                If Hidden = "STYLE" Then
                    For Each Rule As Match In Regex.Matches(M.Value, "([^{}]+)\{([^}]*font-size[^}]*)\}")
                        For Each Selector As String In Rule.Groups(1).Value.Split(","c)
                            FontRules(Selector.Substring(Selector.LastIndexOf("."c) + 1).Trim) = Rule.Groups(2).Value
                        Next
                    Next
                End If
                If Hidden IsNot Nothing Then Continue For
                Dim Words As String = WebUtility.HtmlDecode(Regex.Replace(M.Value, "\s+", " "))
                If AtLineStart() OrElse Out(Out.Length - 1) = vbTab OrElse Out(Out.Length - 1) = " " Then Words = Words.TrimStart(" "c)
                Out.Append(Words)
                Dim FontClass As Tuple(Of String, String) = OpenTags.FindLast(Function(x) x.Item2 IsNot Nothing)
                If FontClass IsNot Nothing Then
                    Dim Count As Integer
                    CharsByClass.TryGetValue(FontClass.Item2, Count)
                    CharsByClass(FontClass.Item2) = Count + Words.Trim.Length
                End If
                Continue For
            End If
            If TagPlaces IsNot Nothing Then TagPlaces(M.Index) = Out.Length
            Dim Name As String = M.Groups(2).Value.ToUpperInvariant
            Dim Closing As Boolean = (M.Groups(1).Value = "/")
            If Closing Then
                Dim I As Integer = OpenTags.FindLastIndex(Function(x) x.Item1 = Name)
                If I >= 0 Then OpenTags.RemoveRange(I, OpenTags.Count - I)
            ElseIf Array.IndexOf(VoidTags, Name) < 0 Then
                Dim ClassNames As String = Nothing
                HtmlElement.AttributesRead(M.Groups(3).Value).TryGetValue("class", ClassNames)
                OpenTags.Add(Tuple.Create(Name, If(ClassNames, String.Empty).Split(" "c).FirstOrDefault(Function(x) FontRules.ContainsKey(x))))
            End If
            Select Case Name
                Case "STYLE", "SCRIPT", "TITLE"
                    Hidden = If(Closing, Nothing, Name)
                Case "BR"
                    Out.Append(vbLf)
                Case "TD", "TH"
                    If Not Closing AndAlso Not AtLineStart() Then Out.Append(vbTab)
                Case "A"
                    If Closing AndAlso LinkStart >= 0 AndAlso Links IsNot Nothing Then Links.Add(Tuple.Create(LinkStart, Out.Length, Href))
                    Href = Nothing
                    If Not Closing Then HtmlElement.AttributesRead(M.Groups(3).Value).TryGetValue("href", Href)
                    LinkStart = If(Href Is Nothing, -1, Out.Length)
                Case Else
                    If Array.IndexOf(LineTags, Name) >= 0 AndAlso Not AtLineStart() Then Out.Append(vbLf)
            End Select
        Next
        If CharsByClass.Count > 0 Then FontCss = FontRules(CharsByClass.OrderByDescending(Function(x) x.Value).First.Key)
        Return Out.ToString.TrimEnd()
    End Function
End Class

Public Class HtmlElement
    Private Shared ReadOnly AttributeRegex As New Regex("([^\s=/]+)(?:\s*=\s*(?:""([^""]*)""|'([^']*)'|([^\s>]+)))?")

    Private ReadOnly Owner As HtmlDocument
    Private ReadOnly mTagName As String
    Private ReadOnly Attributes As Dictionary(Of String, String)
    Private ReadOnly mChildren As New HtmlElementCollection
    ''' <summary>Where the opening tag, the inner HTML and the closing tag are in the page's HTML; -1 outside the page.</summary>
    Friend OpenStart, OpenEnd, CloseStart, CloseEnd As Integer
    ''' <summary>The inner HTML of an element outside the page.</summary>
    Private OwnInnerHtml As String = String.Empty

    Friend Sub New(ByVal Owner As HtmlDocument, ByVal TagName As String, ByVal AttributeText As String, ByVal OpenStart As Integer, ByVal OpenEnd As Integer)
        Me.Owner = Owner
        mTagName = TagName
        Attributes = AttributesRead(AttributeText)
        Me.OpenStart = OpenStart
        Me.OpenEnd = OpenEnd
    End Sub

    ''' <summary>The attributes of a tag, by name in any case; a missing one reads Nothing.</summary>
    Friend Shared Function AttributesRead(ByVal AttributeText As String) As Dictionary(Of String, String)
        Dim Result As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
        For Each M As Match In AttributeRegex.Matches(AttributeText)
            Result(M.Groups(1).Value) = WebUtility.HtmlDecode(M.Groups(2).Value & M.Groups(3).Value & M.Groups(4).Value)
        Next
        Return Result
    End Function

    Private ReadOnly Property InPage As Boolean
        Get
            Return OpenStart >= 0
        End Get
    End Property

    Public ReadOnly Property TagName As String
        Get
            Return mTagName
        End Get
    End Property

    Public ReadOnly Property Children As HtmlElementCollection
        Get
            Return mChildren
        End Get
    End Property

    Public ReadOnly Property DomElement As Object
        Get
            Return Me
        End Get
    End Property

    Public ReadOnly Property Name As String
        Get
            Return GetAttribute("name")
        End Get
    End Property

    Public ReadOnly Property Id As String
        Get
            Return GetAttribute("id")
        End Get
    End Property

    ''' <summary>As in the browser, innerText and className read the element's text and class.</summary>
    Public Function GetAttribute(ByVal attributeName As String) As String
        Select Case attributeName.ToLowerInvariant
            Case "innertext" : Return InnerText
            Case "classname" : attributeName = "class"
        End Select
        Dim Value As String = Nothing
        Return If(Attributes.TryGetValue(attributeName, Value), Value, String.Empty)
    End Function

    Public Sub SetAttribute(ByVal attributeName As String, ByVal value As String)
        Attributes(attributeName) = value
        If InPage AndAlso OpenEnd > OpenStart Then Owner.Splice(OpenStart, OpenEnd - OpenStart, OpeningTag())
    End Sub

    Private Function OpeningTag() As String
        Dim Tag As New StringBuilder("<" & mTagName.ToLowerInvariant)
        For Each Pair As KeyValuePair(Of String, String) In Attributes
            Tag.Append(" " & Pair.Key & "=""" & WebUtility.HtmlEncode(Pair.Value) & """")
        Next
        Return Tag.Append(">").ToString
    End Function

    Public Property InnerHtml As String
        Get
            Return If(InPage, Owner.Html.Substring(OpenEnd, CloseStart - OpenEnd), OwnInnerHtml)
        End Get
        Set(ByVal value As String)
            If InPage Then Owner.Splice(OpenEnd, CloseStart - OpenEnd, value) Else OwnInnerHtml = value
        End Set
    End Property

    Public ReadOnly Property OuterHtml As String
        Get
            If InPage Then Return Owner.Html.Substring(OpenStart, CloseEnd - OpenStart)
            Return OpeningTag() & OwnInnerHtml & "</" & mTagName.ToLowerInvariant & ">"
        End Get
    End Property

    Public ReadOnly Property InnerText As String
        Get
            Return HtmlDocument.PlainText(InnerHtml)
        End Get
    End Property

    Public Function AppendChild(ByVal newElement As HtmlElement) As HtmlElement
        InnerHtml &= newElement.OuterHtml
        Return newElement
    End Function

    ''' <summary>"click" on a link follows it; other members do nothing here.</summary>
    Public Function InvokeMember(ByVal methodName As String, ByVal ParamArray parameter() As Object) As Object
        If methodName.ToLowerInvariant = "click" AndAlso mTagName = "A" AndAlso Attributes.ContainsKey("href") Then
            Owner.Browser.FollowLink(Attributes("href"))
        End If
        Return Nothing
    End Function

    ''' <summary>The page scrolls as one: every element reads and sets the page's scroll position.</summary>
    Public Property ScrollTop As Integer
        Get
            Return Owner.Browser.ScrollY
        End Get
        Set(ByVal value As Integer)
            Owner.Browser.ScrollY = value
        End Set
    End Property

    Public Sub ScrollIntoView(ByVal alignWithTop As Boolean)
        If InPage Then Owner.Browser.ShowAtTop(Owner.TextIndexOf(OpenStart))
    End Sub

    ''' <summary>DOM name, reached late-bound through DomElement: the type attribute.</summary>
    Public Property [Type] As String
        Get
            Return GetAttribute("type")
        End Get
        Set(ByVal value As String)
            SetAttribute("type", value)
        End Set
    End Property

    ''' <summary>DOM name, reached late-bound through DomElement: a style element is its own style sheet.</summary>
    Public ReadOnly Property StyleSheet As HtmlElement
        Get
            Return Me
        End Get
    End Property

    ''' <summary>DOM name, reached late-bound through DomElement: the text of a style element.</summary>
    Public Property CssText As String
        Get
            Return InnerHtml
        End Get
        Set(ByVal value As String)
            InnerHtml = value
        End Set
    End Property

    ''' <summary>DOM names, reached late-bound: no boxes are laid out here, every element has the size of the page's window.</summary>
    Public ReadOnly Property OffsetHeight As Integer
        Get
            Return Owner.Browser.ClientSize.Height
        End Get
    End Property

    Public ReadOnly Property OffsetWidth As Integer
        Get
            Return Owner.Browser.ClientSize.Width
        End Get
    End Property

    ''' <summary>DOM names, reached late-bound: every element has the size of the whole shown text.</summary>
    Public ReadOnly Property ScrollHeight As Integer
        Get
            Return Owner.Browser.ContentSize.Height
        End Get
    End Property

    Public ReadOnly Property ScrollWidth As Integer
        Get
            Return Owner.Browser.ContentSize.Width
        End Get
    End Property
End Class

Public Class HtmlElementCollection
    Inherits List(Of HtmlElement)

    ''' <summary>The first element whose id or name is elementId, or Nothing.</summary>
    Default Public Overloads ReadOnly Property Item(ByVal elementId As String) As HtmlElement
        Get
            Return Find(Function(x) x.Id = elementId OrElse x.Name = elementId)
        End Get
    End Property
End Class

Public Class HtmlWindow
    Private ReadOnly mDocument As HtmlDocument

    Friend Sub New(ByVal Document As HtmlDocument)
        mDocument = Document
    End Sub

    Public ReadOnly Property Document As HtmlDocument
        Get
            Return mDocument
        End Get
    End Property

    ''' <summary>Frames are not loaded here: always empty.</summary>
    Public ReadOnly Property Frames As HtmlWindowCollection
        Get
            Return New HtmlWindowCollection
        End Get
    End Property

    Public Sub ScrollTo(ByVal x As Integer, ByVal y As Integer)
        mDocument.Browser.ScrollY = y
    End Sub
End Class

Public Class HtmlWindowCollection
    Inherits List(Of HtmlWindow)
End Class

Namespace WebBrowserStandIn
    ''' <summary>What DomDocument.selection gives: its Type, "Text" or "None".</summary>
    Public Class HtmlSelection
        Public ReadOnly [Type] As String

        Friend Sub New(ByVal SelectionType As String)
            [Type] = SelectionType
        End Sub
    End Class
End Namespace
