' Stand-in browser engine for Mono's WinForms WebBrowser: an element, its collections and the window.
Namespace Mono.WebKit
    Public Class Element
        Inherits Node
        Implements IElement

        Friend Sub New(page As Page, n As HtmlNode)
            MyBase.New(page, n)
        End Sub

        Public ReadOnly Property All As IElementCollection Implements IElement.All
            Get
                Return New ElementList(Page, N.Descendants())
            End Get
        End Property

        Public ReadOnly Property Children As IElementCollection Implements IElement.Children
            Get
                Return New ElementList(Page, N.ChildNodes)
            End Get
        End Property

        ''' <summary>
        ''' No layout is done, so these sizes, offsets and scroll positions stay 0 and OffsetParent
        ''' stays Nothing, unlike a browser, which measures the rendered element.
        ''' </summary>
        Public ReadOnly Property ClientWidth As Integer Implements IElement.ClientWidth
        Public ReadOnly Property ClientHeight As Integer Implements IElement.ClientHeight
        Public ReadOnly Property ScrollHeight As Integer Implements IElement.ScrollHeight
        Public ReadOnly Property ScrollWidth As Integer Implements IElement.ScrollWidth
        Public Property ScrollLeft As Integer Implements IElement.ScrollLeft
        Public Property ScrollTop As Integer Implements IElement.ScrollTop
        Public ReadOnly Property OffsetHeight As Integer Implements IElement.OffsetHeight
        Public ReadOnly Property OffsetWidth As Integer Implements IElement.OffsetWidth
        Public ReadOnly Property OffsetLeft As Integer Implements IElement.OffsetLeft
        Public ReadOnly Property OffsetTop As Integer Implements IElement.OffsetTop
        Public ReadOnly Property OffsetParent As IElement Implements IElement.OffsetParent
        Public Property Style As String = "" Implements IElement.Style
        Public Property TabIndex As Integer Implements IElement.TabIndex
        Public ReadOnly Property ContentStream As Global.System.IO.Stream Implements IElement.ContentStream

        ' Set on a textarea, the text is what a later submit of its form sends.
        Public Property InnerText As String Implements IElement.InnerText
            Get
                Return HtmlEntity.DeEntitize(N.InnerText)
            End Get
            Set(value As String)
                N.InnerHtml = HtmlEntity.Entitize(If(value, ""), True, True)
            End Set
        End Property

        Public Property InnerHTML As String Implements IElement.InnerHTML
            Get
                Return N.InnerHtml
            End Get
            Set(value As String)
                N.InnerHtml = value
            End Set
        End Property

        ''' <summary>
        ''' The OuterText and OuterHTML setters ignore their value, unlike a browser DOM, where they
        ''' replace the element.
        ''' </summary>
        Public Property OuterText As String Implements IElement.OuterText
            Get
                Return InnerText
            End Get
            Set(value As String)
            End Set
        End Property

        Public Property OuterHTML As String Implements IElement.OuterHTML
            Get
                Return N.OuterHtml
            End Get
            Set(value As String)
            End Set
        End Property

        Public ReadOnly Property TagName As String Implements IElement.TagName
            Get
                Return N.Name.ToUpperInvariant()
            End Get
        End Property

        ''' <summary>
        ''' The setter ignores its value, unlike a browser DOM, where it adds or removes the
        ''' disabled attribute.
        ''' </summary>
        Public Property Disabled As Boolean Implements IElement.Disabled
            Get
                Return N.Attributes.Contains("disabled")
            End Get
            Set(value As Boolean)
            End Set
        End Property

        ''' <summary>
        ''' Gives Nothing and appends nothing, unlike a browser DOM, which adds the child and
        ''' returns it.
        ''' </summary>
        Public Overloads Function AppendChild(child As IElement) As IElement Implements IElement.AppendChild
            Return Nothing
        End Function

        ''' <summary>
        ''' Blur, Focus and ScrollIntoView do nothing here, unlike a browser, which moves focus or
        ''' scrolls.
        ''' </summary>
        Public Sub Blur() Implements IElement.Blur
        End Sub

        Public Sub Focus() Implements IElement.Focus
        End Sub

        Public Sub ScrollIntoView(alignWithTop As Boolean) Implements IElement.ScrollIntoView
        End Sub

        Public Function HasAttribute(name As String) As Boolean Implements IElement.HasAttribute
            Return N.Attributes.Contains(name)
        End Function

        Public Function GetAttribute(name As String) As String Implements IElement.GetAttribute
            Return HtmlEntity.DeEntitize(N.GetAttributeValue(name, ""))
        End Function

        Public Sub SetAttribute(name As String, value As String) Implements IElement.SetAttribute
            N.SetAttributeValue(name, value)
        End Sub

        Public Function GetElementsByTagName(id As String) As IElementCollection Implements IElement.GetElementsByTagName
            Return New ElementList(Page, N.Descendants(id.ToLowerInvariant()))
        End Function

        Public Overrides Function GetHashCode() As Integer Implements IElement.GetHashCode
            Return MyBase.GetHashCode()
        End Function
    End Class

    ' The elements among the given nodes (text and comment nodes are left out).
    Public Class ElementList
        Inherits ArrayList
        Implements IElementCollection

        Friend Sub New(page As Page, nodes As IEnumerable(Of HtmlNode))
            For Each n As HtmlNode In nodes
                If n.NodeType = HtmlNodeType.Element Then Add(New Element(page, n))
            Next
        End Sub

        Public Property ElementItem(index As Integer) As IElement Implements IElementCollection.Item
            Get
                Return CType(MyBase.Item(index), IElement)
            End Get
            Set(value As IElement)
                MyBase.Item(index) = value
            End Set
        End Property

        Public Property NodeItem(index As Integer) As INode Implements INodeList.Item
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

    ' A new window object for every page, so that handlers added per page do not pile up.
    Public Class Window
        Implements IWindow

        Private ReadOnly Page As Page

        Friend Sub New(page As Page)
            Me.Page = page
        End Sub

        Public Event Load As EventHandler Implements IWindow.Load
        Public Event Unload As EventHandler Implements IWindow.Unload
        Public Event OnFocus As EventHandler Implements IWindow.OnFocus
        Public Event OnBlur As EventHandler Implements IWindow.OnBlur
        Public Event [Error] As EventHandler Implements IWindow.Error
        Public Event Scroll As EventHandler Implements IWindow.Scroll

        Public ReadOnly Property Document As IDocument Implements IWindow.Document
            Get
                Return Page.Document
            End Get
        End Property

        ''' <summary>
        ''' Frames and History are never set and stay Nothing, unlike a browser window, which has
        ''' both.
        ''' </summary>
        Public ReadOnly Property Frames As IWindowCollection Implements IWindow.Frames
        Public Property Name As String = "" Implements IWindow.Name
        Public ReadOnly Property StatusText As String = "" Implements IWindow.StatusText
        Public ReadOnly Property History As IHistory Implements IWindow.History

        Public ReadOnly Property Parent As IWindow Implements IWindow.Parent
            Get
                Return Me
            End Get
        End Property

        Public ReadOnly Property Top As IWindow Implements IWindow.Top
            Get
                Return Me
            End Get
        End Property

        Public Sub AttachEventHandler(eventName As String, handler As EventHandler) Implements IWindow.AttachEventHandler
        End Sub

        Public Sub DetachEventHandler(eventName As String, handler As EventHandler) Implements IWindow.DetachEventHandler
        End Sub

        Public Sub Focus() Implements IWindow.Focus
        End Sub

        Public Overrides Function Equals(obj As Object) As Boolean Implements IWindow.Equals
            Return MyBase.Equals(obj)
        End Function

        Public Overrides Function GetHashCode() As Integer Implements IWindow.GetHashCode
            Return MyBase.GetHashCode()
        End Function

        ''' <summary>
        ''' No window opens, unlike window.open in a browser.
        ''' </summary>
        Public Sub Open(url As String) Implements IWindow.Open
        End Sub

        Public Sub ScrollTo(x As Integer, y As Integer) Implements IWindow.ScrollTo
        End Sub
    End Class
End Namespace
