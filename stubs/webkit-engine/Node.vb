' Part of the stand-in browser engine (see Engine.vb): a page's elements, parsed from its HTML.
Namespace Mono.WebKit

    ''' <summary>
    ''' One node of a page: the document, an element or a text. Each node is its own IDocument as
    ''' well, and is the Owner that it hands to Mono's HtmlElement: HtmlElement.InvokeMember calls
    ''' element.Owner.InvokeScript("eval ('name()');"), so InvokeScript runs name on this node.
    ''' </summary>
    Friend Class Node
        Implements IDocument, IElement

        Private Shared ReadOnly VoidTags As String() = {"input", "br", "img", "meta", "link", "hr"}
        Private Shared ReadOnly BlockTags As String() = {"br", "p", "div", "h1", "h2", "h3", "form", "tr", "li", "table"}

        ''' <summary>The tag in lower case, "#text" or "#document".</summary>
        Friend ReadOnly Name As String
        Private ReadOnly text As String
        Private ReadOnly attributes As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
        Private ReadOnly kids As New List(Of Node)
        Private parentNode As Node
        Private ReadOnly browser As Engine

        Private Sub New(name As String, text As String, browser As Engine)
            Me.Name = name
            Me.text = text
            Me.browser = browser
        End Sub

        ''' <summary>Parses html into a document, closing what is left open, as browsers do.</summary>
        Friend Shared Function Parse(html As String, browser As Engine) As Node
            Dim document As New Node("#document", Nothing, browser)
            Dim current As Node = document
            ' Text inside script and style tags is split into tags and text like anything else,
            ' whereas a browser keeps it as raw text; comments and <! declarations are dropped.
            For Each m As Match In Regex.Matches(html, "<!--[\s\S]*?-->|<![^>]*>|<(/?)([A-Za-z][\w:-]*)((?:""[^""]*""|'[^']*'|[^>])*)>|[^<]+|<")
                If m.Groups(2).Success Then
                    Dim name As String = m.Groups(2).Value.ToLowerInvariant()
                    If m.Groups(1).Value = "/" Then
                        Dim open As Node = current
                        Do While open IsNot document AndAlso open.Name <> name
                            open = open.parentNode
                        Loop
                        If open IsNot document Then current = open.parentNode
                    Else
                        Dim element As New Node(name, Nothing, browser)
                        For Each a As Match In Regex.Matches(m.Groups(3).Value, "([^\s=/]+)(?:\s*=\s*(?:""([^""]*)""|'([^']*)'|([^\s>]+)))?")
                            ' Where an attribute appears twice, the last value stays, whereas an
                            ' HTML parser keeps the first.
                            element.attributes(a.Groups(1).Value) = WebUtility.HtmlDecode(a.Groups(2).Value & a.Groups(3).Value & a.Groups(4).Value)
                        Next
                        current.Add(element)
                        ' A trailing slash leaves any element empty here, while a browser ignores
                        ' it on elements that are not void, so <div/> stays open there.
                        If Not VoidTags.Contains(name) AndAlso Not m.Groups(3).Value.EndsWith("/") Then current = element
                    End If
                ElseIf Not m.Value.StartsWith("<!") Then
                    current.Add(New Node("#text", WebUtility.HtmlDecode(m.Value), browser))
                End If
            Next
            Return document
        End Function

        Private Sub Add(child As Node)
            child.parentNode = Me
            kids.Add(child)
        End Sub

        Friend Function Descendants() As IEnumerable(Of Node)
            Return kids.Where(Function(k) k.Name <> "#text").SelectMany(Function(k) {k}.Concat(k.Descendants()))
        End Function

        Private ReadOnly Property Root As Node
            Get
                Return If(parentNode Is Nothing, Me, parentNode.Root)
            End Get
        End Property

        Private Function Html() As String
            If Name = "#text" Then Return WebUtility.HtmlEncode(text)
            Return "<" & Name & String.Concat(attributes.Select(Function(a) " " & a.Key & "=""" & WebUtility.HtmlEncode(a.Value) & """")) & ">" &
                   InnerHTML & If(VoidTags.Contains(Name), "", "</" & Name & ">")
        End Function

        Public Property InnerHTML As String Implements IElement.InnerHTML
            Get
                Return String.Concat(kids.Select(Function(k) k.Html()))
            End Get
            Set(value As String)
                Throw New NotSupportedException()
            End Set
        End Property

        Public Property OuterHTML As String Implements IElement.OuterHTML
            Get
                Return Html()
            End Get
            Set(value As String)
                Throw New NotSupportedException()
            End Set
        End Property

        Public Property InnerText As String Implements IElement.InnerText
            Get
                ' Text comes out as it stands, with a line break after each listed block tag; a
                ' browser's innerText collapses white space and follows the layout.
                Return String.Concat(kids.Select(Function(k) If(k.Name = "#text", k.text, k.InnerText & If(BlockTags.Contains(k.Name), vbCrLf, ""))))
            End Get
            Set(value As String)
                Throw New NotSupportedException()
            End Set
        End Property

        Public ReadOnly Property TagName As String Implements IElement.TagName
            Get
                Return Name.ToUpperInvariant()
            End Get
        End Property

        Public Function HasAttribute(name As String) As Boolean Implements IElement.HasAttribute
            Return attributes.ContainsKey(name)
        End Function

        Public Function GetAttribute(name As String) As String Implements IElement.GetAttribute
            Dim value As String = Nothing
            Return If(attributes.TryGetValue(name, value), value, "")
        End Function

        ''' <summary>Attribute names count in any case, as in HTML: SetAttribute("Value", v) sets value.</summary>
        Public Sub SetAttribute(name As String, value As String) Implements IElement.SetAttribute
            attributes(name) = value
        End Sub

        Public ReadOnly Property Body As IElement Implements IDocument.Body
            Get
                ' A page without a body tag gives the document node itself, whereas a browser
                ' always builds a body element.
                Return If(Root.Descendants().FirstOrDefault(Function(n) n.Name = "body"), Root)
            End Get
        End Property

        Public ReadOnly Property DocumentElement As IElement Implements IDocument.DocumentElement
            Get
                Return If(Root.Descendants().FirstOrDefault(), Root)
            End Get
        End Property

        Public Function GetElementById(id As String) As IElement Implements IDocument.GetElementById
            Return Root.Descendants().FirstOrDefault(Function(n) n.GetAttribute("id") = id)
        End Function

        Public Function GetElementsByTagName(name As String) As IElementCollection Implements IDocument.GetElementsByTagName, IElement.GetElementsByTagName
            Return New Elements(Descendants().Where(Function(n) name = "*" OrElse n.Name = name.ToLowerInvariant()))
        End Function

        Public ReadOnly Property All As IElementCollection Implements IElement.All
            Get
                Return New Elements(Descendants())
            End Get
        End Property

        Public ReadOnly Property Children As IElementCollection Implements IElement.Children
            Get
                Return New Elements(kids.Where(Function(k) k.Name <> "#text"))
            End Get
        End Property

        Public ReadOnly Property Forms As IElementCollection Implements IDocument.Forms
            Get
                Return Root.GetElementsByTagName("form")
            End Get
        End Property

        Public ReadOnly Property Owner As IDocument Implements INode.Owner
            Get
                Return Me
            End Get
        End Property

        Public ReadOnly Property Url As String Implements IDocument.Url
            Get
                Return browser.Address
            End Get
        End Property

        ''' <summary>
        ''' Runs "eval ('name()');" on this node: click on a submit button submits its form, on an
        ''' anchor follows its link, on a file input asks for the file; submit submits a form.
        ''' Method names count in any case.
        ''' </summary>
        Public Function InvokeScript(script As String) As String Implements IDocument.InvokeScript
            ' A script not of the form eval ('name()'); does nothing and gives an empty string,
            ' where a browser would run it; no click or submit handlers of the page run either.
            Dim method As String = Regex.Match(script, "(\w+)\(\)'\);$").Groups(1).Value.ToLowerInvariant()
            Dim type As String = GetAttribute("type").ToLowerInvariant()
            Dim form As Node = Me
            Do Until form Is Nothing OrElse form.Name = "form"
                form = form.parentNode
            Loop
            If method = "submit" AndAlso Name = "form" Then
                browser.Submit(Me, Nothing)
            ElseIf method = "click" AndAlso Name = "a" AndAlso HasAttribute("href") Then
                browser.Open(GetAttribute("href"))
            ElseIf method = "click" AndAlso Name = "input" AndAlso type = "file" Then
                Dim file As String = browser.ChooseFile()
                ' The chosen path is kept in the value attribute, which Engine.Submit reads,
                ' whereas a browser never lets a file input's value be set this way.
                If file IsNot Nothing Then SetAttribute("value", file)
            ElseIf method = "click" AndAlso form IsNot Nothing AndAlso
                   ((Name = "input" AndAlso (type = "submit" OrElse type = "image")) OrElse (Name = "button" AndAlso type <> "button" AndAlso type <> "reset")) Then
                browser.Submit(form, Me)
            End If
            Return ""
        End Function

        Public Overrides Function GetHashCode() As Integer Implements INode.GetHashCode, IDocument.GetHashCode, IElement.GetHashCode
            Return MyBase.GetHashCode()
        End Function

        Public Overrides Function Equals(obj As Object) As Boolean Implements INode.Equals
            Return MyBase.Equals(obj)
        End Function

        ' What nothing reaches.
        Public Function Unsupported(a As INode, b As INode) As INode Implements INode.InsertBefore, INode.ReplaceChild
            Throw New NotSupportedException()
        End Function

        Public Function Unsupported(child As INode) As INode Implements INode.RemoveChild, INode.AppendChild
            Throw New NotSupportedException()
        End Function

        Public Function Unsupported(child As IElement) As IElement Implements IElement.AppendChild
            Throw New NotSupportedException()
        End Function

        Public Function Unsupported(name As String) As IElement Implements IDocument.CreateElement
            Throw New NotSupportedException()
        End Function

        Public Function UnsupportedAttribute(name As String) As IAttribute Implements IDocument.CreateAttribute
            Throw New NotSupportedException()
        End Function

        Public Function Unsupported(x As Integer, y As Integer) As IElement Implements IDocument.GetElement
            Throw New NotSupportedException()
        End Function

        Public Sub Unsupported(name As String, handler As EventHandler) Implements INode.AttachEventHandler, INode.DetachEventHandler
            Throw New NotSupportedException()
        End Sub

        Public Sub Unsupported(name As String, handler As [Delegate]) Implements INode.AttachEventHandler, INode.DetachEventHandler
            Throw New NotSupportedException()
        End Sub

        Public Sub UnsupportedText(text As String) Implements INode.FireEvent, IDocument.Write
            Throw New NotSupportedException()
        End Sub

        Public Sub Unsupported() Implements IElement.Blur, IElement.Focus
            Throw New NotSupportedException()
        End Sub

        Public Sub Unsupported(alignWithTop As Boolean) Implements IElement.ScrollIntoView
            Throw New NotSupportedException()
        End Sub

        Public ReadOnly Property Attributes1 As IAttributeCollection Implements INode.Attributes
        Public ReadOnly Property ChildNodes As INodeList Implements INode.ChildNodes
        Public ReadOnly Property Relatives As INode Implements INode.FirstChild, INode.LastChild, INode.Next, INode.Parent, INode.Previous
        Public ReadOnly Property LocalName As String Implements INode.LocalName, IDocument.Domain
        Public ReadOnly Property Type As NodeType Implements INode.Type
        ''' <summary>
        ''' One stored value backs all of these, so setting Title also changes Cookie, Charset and
        ''' the rest, unlike a browser, where each is separate.
        ''' </summary>
        Public Property Value As String Implements INode.Value, IElement.OuterText, IElement.Style, IDocument.ActiveLinkColor, IDocument.Background, _
            IDocument.BackColor, IDocument.Charset, IDocument.Cookie, IDocument.ForeColor, IDocument.LinkColor, IDocument.Title, IDocument.VisitedLinkColor
        Public ReadOnly Property AccessibleObject As IntPtr Implements INode.AccessibleObject
        Public ReadOnly Property Active As IElement Implements IDocument.Active, IElement.OffsetParent
        Public ReadOnly Property Others As IElementCollection Implements IDocument.Anchors, IDocument.Applets, IDocument.Images, IDocument.Links
        Public ReadOnly Property DocType As IDocumentType Implements IDocument.DocType
        Public ReadOnly Property Implementation As IDOMImplementation Implements IDocument.Implementation
        Public ReadOnly Property Stylesheets As IStylesheetList Implements IDocument.Stylesheets
        Public ReadOnly Property Window As IWindow Implements IDocument.Window
        Public ReadOnly Property Sizes As Integer Implements IElement.ClientWidth, IElement.ClientHeight, IElement.ScrollHeight, IElement.ScrollWidth, _
            IElement.OffsetHeight, IElement.OffsetWidth, IElement.OffsetLeft, IElement.OffsetTop
        Public Property Positions As Integer Implements IElement.ScrollLeft, IElement.ScrollTop, IElement.TabIndex
        ''' <summary>
        ''' A stored flag that neither reads nor sets the disabled attribute, which a browser's
        ''' disabled property reflects.
        ''' </summary>
        Public Property Disabled As Boolean Implements IElement.Disabled
        Public ReadOnly Property ContentStream As Stream Implements IElement.ContentStream

        Public Event LoadStopped As EventHandler Implements IDocument.LoadStopped
        ''' <summary>
        ''' No member of this class raises these events, whereas a browser raises them on user
        ''' input.
        ''' </summary>
        Public Event Click As NodeEventHandler Implements INode.Click
        Public Event DoubleClick As NodeEventHandler Implements INode.DoubleClick
        Public Event KeyDown As NodeEventHandler Implements INode.KeyDown
        Public Event KeyPress As NodeEventHandler Implements INode.KeyPress
        Public Event KeyUp As NodeEventHandler Implements INode.KeyUp
        Public Event MouseDown As NodeEventHandler Implements INode.MouseDown
        Public Event MouseEnter As NodeEventHandler Implements INode.MouseEnter
        Public Event MouseLeave As NodeEventHandler Implements INode.MouseLeave
        Public Event MouseMove As NodeEventHandler Implements INode.MouseMove
        Public Event MouseOver As NodeEventHandler Implements INode.MouseOver
        Public Event MouseUp As NodeEventHandler Implements INode.MouseUp
        Public Event OnFocus As NodeEventHandler Implements INode.OnFocus
        Public Event OnBlur As NodeEventHandler Implements INode.OnBlur

    End Class

    ''' <summary>A list of elements, as Mono's HtmlElementCollection reads it.</summary>
    Friend Class Elements
        Inherits ArrayList
        Implements IElementCollection

        Friend Sub New(nodes As IEnumerable(Of Node))
            MyBase.New(nodes.ToList())
        End Sub

        Public Property Element(index As Integer) As IElement Implements IElementCollection.Item
            Get
                Return CType(MyBase.Item(index), IElement)
            End Get
            Set(value As IElement)
                MyBase.Item(index) = value
            End Set
        End Property

        Public Property NodeAt(index As Integer) As INode Implements INodeList.Item
            Get
                Return CType(MyBase.Item(index), INode)
            End Get
            Set(value As INode)
                MyBase.Item(index) = value
            End Set
        End Property

        Public Overrides Function GetHashCode() As Integer Implements INodeList.GetHashCode, IElementCollection.GetHashCode
            Return MyBase.GetHashCode()
        End Function

    End Class

End Namespace
