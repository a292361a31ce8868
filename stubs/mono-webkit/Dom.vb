' Stand-in browser engine for Mono's WinForms WebBrowser: the page and its DOM objects over an
' HtmlAgilityPack document. Members that no WinForms path of the program reaches stay trivial.
Namespace Mono.WebKit
    Friend Class Page
        Friend ReadOnly Engine As WebBrowser
        Friend ReadOnly Url As String
        Friend ReadOnly Html As New HtmlDocument
        Friend ReadOnly Document As Document
        Friend ReadOnly Window As Window
        Friend Active As Element

        Friend Sub New(engine As WebBrowser, url As String, text As String)
            Me.Engine = engine
            Me.Url = url
            Html.LoadHtml(text)
            Document = New Document(Me, Nothing)
            Window = New Window(Me)
        End Sub

        Friend Function Wrap(n As HtmlNode) As Element
            Return If(n Is Nothing, Nothing, New Element(Me, n))
        End Function

        Friend Function Body() As HtmlNode
            Return If(Html.DocumentNode.SelectSingleNode("//body"), Html.DocumentNode)
        End Function

        Friend Function Resolve(href As String) As String
            Return New Uri(New Uri(Url), HtmlEntity.DeEntitize(href)).AbsoluteUri
        End Function

        ' InvokeMember("click"): a link navigates, a submit button submits its form, anything else does nothing.
        Friend Sub Click(el As Element)
            Active = el
            Dim n As HtmlNode = el.N
            If n.Name = "a" Then
                Dim href As String = n.GetAttributeValue("href", "").Trim()
                If href = "" OrElse href.StartsWith("#") OrElse href.StartsWith("javascript:", StringComparison.OrdinalIgnoreCase) Then Return
                Dim target As String = n.GetAttributeValue("target", "").ToLowerInvariant()
                If Not {"", "_self", "_top", "_parent"}.Contains(target) AndAlso Engine.NewWindowCancelled() Then Return
                Engine.Start(Resolve(href), Nothing, True)
            ElseIf (n.Name = "input" OrElse n.Name = "button") AndAlso {"submit", "image"}.Contains(TypeOf_(n)) Then
                Dim form As HtmlNode = n.Ancestors("form").FirstOrDefault()
                If form IsNot Nothing Then Submit(form, n)
            End If
        End Sub

        Private Shared Function TypeOf_(n As HtmlNode) As String
            Return n.GetAttributeValue("type", If(n.Name = "button", "submit", "text")).ToLowerInvariant()
        End Function

        Private Sub Submit(form As HtmlNode, clicked As HtmlNode)
            Dim fields As New List(Of String)
            For Each f As HtmlNode In form.Descendants()
                Dim name As String = f.GetAttributeValue("name", "")
                ' A field is sent even when it has a disabled attribute, unlike a browser, which
                ' leaves disabled controls out of the submission.
                If name = "" Then Continue For
                Dim value As String = Nothing
                Select Case f.Name
                    Case "textarea"
                        value = HtmlEntity.DeEntitize(f.InnerText)
                    Case "select"
                        Dim opts = f.Descendants("option").ToList()
                        Dim opt As HtmlNode = If(opts.FirstOrDefault(Function(o) o.Attributes.Contains("selected")), opts.FirstOrDefault())
                        If opt IsNot Nothing Then value = HtmlEntity.DeEntitize(opt.GetAttributeValue("value", opt.InnerText))
                    Case "input", "button"
                        Select Case TypeOf_(f)
                            Case "checkbox", "radio"
                                If f.Attributes.Contains("checked") Then value = HtmlEntity.DeEntitize(f.GetAttributeValue("value", "on"))
                            Case "submit", "image", "button", "reset"
                                If f Is clicked Then value = HtmlEntity.DeEntitize(f.GetAttributeValue("value", ""))
                            Case Else
                                value = HtmlEntity.DeEntitize(f.GetAttributeValue("value", ""))
                        End Select
                End Select
                If value IsNot Nothing Then fields.Add(Uri.EscapeDataString(name) & "=" & Uri.EscapeDataString(value))
            Next
            Dim data As String = String.Join("&", fields)
            Dim action As String = Resolve(form.GetAttributeValue("action", "")).Split("#"c)(0)
            If form.GetAttributeValue("method", "get").ToLowerInvariant() = "post" Then
                Engine.Start(action, data, True)
            Else
                Engine.Start(action.Split("?"c)(0) & "?" & data, Nothing, True)
            End If
        End Sub
    End Class

    Public MustInherit Class Node
        Implements INode

        Friend ReadOnly Page As Page
        Friend ReadOnly N As HtmlNode

        Friend Sub New(page As Page, n As HtmlNode)
            Me.Page = page
            Me.N = n
        End Sub

        ''' <summary>
        ''' None of these events is ever raised here, unlike a browser, where clicks, keys and focus
        ''' changes fire them.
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

        ''' <summary>
        ''' Always Nothing, unlike a browser DOM, which gives the node's attributes.
        ''' </summary>
        Public ReadOnly Property Attributes As IAttributeCollection Implements INode.Attributes
            Get
                Return Nothing
            End Get
        End Property

        ''' <summary>
        ''' Text and comment nodes are left out, unlike a browser DOM's childNodes, which includes
        ''' them.
        ''' </summary>
        Public ReadOnly Property ChildNodes As INodeList Implements INode.ChildNodes
            Get
                Return New ElementList(Page, N.ChildNodes)
            End Get
        End Property

        Public ReadOnly Property FirstChild As INode Implements INode.FirstChild
            Get
                Return Page.Wrap(N.FirstChild)
            End Get
        End Property

        Public ReadOnly Property LastChild As INode Implements INode.LastChild
            Get
                Return Page.Wrap(N.LastChild)
            End Get
        End Property

        Public ReadOnly Property LocalName As String Implements INode.LocalName
            Get
                Return N.Name
            End Get
        End Property

        Public ReadOnly Property [Next] As INode Implements INode.Next
            Get
                Return Page.Wrap(N.NextSibling)
            End Get
        End Property

        ' A document that remembers this node, so that its InvokeScript knows what was clicked.
        Public ReadOnly Property Owner As IDocument Implements INode.Owner
            Get
                Return New Document(Page, Me)
            End Get
        End Property

        Public ReadOnly Property Parent As INode Implements INode.Parent
            Get
                Return Page.Wrap(N.ParentNode)
            End Get
        End Property

        Public ReadOnly Property Previous As INode Implements INode.Previous
            Get
                Return Page.Wrap(N.PreviousSibling)
            End Get
        End Property

        ''' <summary>
        ''' A text or comment node reached through FirstChild, Next or the like still reports
        ''' Element, unlike a browser DOM, which reports its own node type.
        ''' </summary>
        Public ReadOnly Property Type As NodeType Implements INode.Type
            Get
                Return If(N.NodeType = HtmlNodeType.Document, NodeType.Document, NodeType.Element)
            End Get
        End Property

        Public Property Value As String Implements INode.Value
            Get
                Return HtmlEntity.DeEntitize(N.InnerText)
            End Get
            Set(value As String)
            End Set
        End Property

        Public ReadOnly Property AccessibleObject As IntPtr Implements INode.AccessibleObject
            Get
                Return IntPtr.Zero
            End Get
        End Property

        ''' <summary>
        ''' InsertBefore, ReplaceChild, RemoveChild and AppendChild change nothing and give Nothing,
        ''' unlike a browser DOM, which edits the tree and returns the node.
        ''' </summary>
        Public Function InsertBefore(newChild As INode, refChild As INode) As INode Implements INode.InsertBefore
            Return Nothing
        End Function

        Public Function ReplaceChild(newChild As INode, oldChild As INode) As INode Implements INode.ReplaceChild
            Return Nothing
        End Function

        Public Function RemoveChild(child As INode) As INode Implements INode.RemoveChild
            Return Nothing
        End Function

        Public Function AppendChild(child As INode) As INode Implements INode.AppendChild
            Return Nothing
        End Function

        Public Sub FireEvent(eventName As String) Implements INode.FireEvent
        End Sub

        Public Overrides Function GetHashCode() As Integer Implements INode.GetHashCode
            Return N.GetHashCode()
        End Function

        Public Overrides Function Equals(obj As Object) As Boolean Implements INode.Equals
            Return TypeOf obj Is Node AndAlso CType(obj, Node).N Is N
        End Function

        ''' <summary>
        ''' Handlers passed here are dropped, unlike a browser, which calls them when the event
        ''' fires.
        ''' </summary>
        Public Sub AttachEventHandler(eventName As String, handler As EventHandler) Implements INode.AttachEventHandler
        End Sub

        Public Sub DetachEventHandler(eventName As String, handler As EventHandler) Implements INode.DetachEventHandler
        End Sub

        Public Sub AttachEventHandler(eventName As String, handler As [Delegate]) Implements INode.AttachEventHandler
        End Sub

        Public Sub DetachEventHandler(eventName As String, handler As [Delegate]) Implements INode.DetachEventHandler
        End Sub
    End Class
End Namespace
