' Stand-in browser engine for Mono's WinForms WebBrowser: the document of a page. An element's Owner
' is a Document that remembers the element, since WinForms clicks through Owner.InvokeScript.
Namespace Mono.WebKit
    Public Class Document
        Inherits Node
        Implements IDocument

        Private ReadOnly scope As Node

        Friend Sub New(page As Page, scope As Node)
            MyBase.New(page, page.Html.DocumentNode)
            Me.scope = scope
        End Sub

        Public Event LoadStopped As EventHandler Implements IDocument.LoadStopped

        Public ReadOnly Property Active As IElement Implements IDocument.Active
            Get
                Return If(Page.Active, Page.Wrap(Page.Body()))
            End Get
        End Property

        Public ReadOnly Property Body As IElement Implements IDocument.Body
            Get
                Return Page.Wrap(Page.Body())
            End Get
        End Property

        Public ReadOnly Property DocumentElement As IElement Implements IDocument.DocumentElement
            Get
                Return Page.Wrap(If(N.SelectSingleNode("//html"), Page.Body()))
            End Get
        End Property

        ''' <summary>
        ''' The setter ignores its value, unlike a browser DOM, where setting the title changes the
        ''' page's title.
        ''' </summary>
        Public Property Title As String Implements IDocument.Title
            Get
                Dim t As HtmlNode = N.SelectSingleNode("//title")
                Return If(t Is Nothing, "", HtmlEntity.DeEntitize(t.InnerText).Trim())
            End Get
            Set(value As String)
            End Set
        End Property

        Public ReadOnly Property Url As String Implements IDocument.Url
            Get
                Return Page.Url
            End Get
        End Property

        Public ReadOnly Property Domain As String Implements IDocument.Domain
            Get
                Return New Uri(Page.Url).Host
            End Get
        End Property

        Public ReadOnly Property Window As IWindow Implements IDocument.Window
            Get
                Return Page.Window
            End Get
        End Property

        Public Function GetElementById(id As String) As IElement Implements IDocument.GetElementById
            Return Page.Wrap(Page.Html.GetElementbyId(id))
        End Function

        Public Function GetElementsByTagName(id As String) As IElementCollection Implements IDocument.GetElementsByTagName
            Return New ElementList(Page, N.Descendants(id.ToLowerInvariant()))
        End Function

        ' WinForms sends "eval ('name(args)');"; only click does something, on the remembered element.
        Public Function InvokeScript(script As String) As String Implements IDocument.InvokeScript
            If TypeOf scope Is Element AndAlso (If(script, "")).StartsWith("eval ('click(") Then Page.Click(CType(scope, Element))
            Return ""
        End Function

        Public Property ActiveLinkColor As String = "" Implements IDocument.ActiveLinkColor
        Public Property Background As String = "" Implements IDocument.Background
        Public Property BackColor As String = "" Implements IDocument.BackColor
        Public Property Charset As String = "utf-8" Implements IDocument.Charset
        Public Property Cookie As String = "" Implements IDocument.Cookie
        Public Property ForeColor As String = "" Implements IDocument.ForeColor
        Public Property LinkColor As String = "" Implements IDocument.LinkColor
        Public Property VisitedLinkColor As String = "" Implements IDocument.VisitedLinkColor
        ''' <summary>
        ''' Anchors, Applets, Forms, Images and Links are never set and stay Nothing, unlike a
        ''' browser DOM, which lists those elements.
        ''' </summary>
        Public ReadOnly Property Anchors As IElementCollection Implements IDocument.Anchors
        Public ReadOnly Property Applets As IElementCollection Implements IDocument.Applets
        Public ReadOnly Property DocType As IDocumentType Implements IDocument.DocType
        Public ReadOnly Property Forms As IElementCollection Implements IDocument.Forms
        Public ReadOnly Property Images As IElementCollection Implements IDocument.Images
        Public ReadOnly Property Implementation As IDOMImplementation Implements IDocument.Implementation
        Public ReadOnly Property Links As IElementCollection Implements IDocument.Links
        Public ReadOnly Property Stylesheets As IStylesheetList Implements IDocument.Stylesheets

        ''' <summary>
        ''' CreateAttribute and CreateElement give Nothing, unlike a browser DOM, which returns a
        ''' new node.
        ''' </summary>
        Public Function CreateAttribute(name As String) As IAttribute Implements IDocument.CreateAttribute
            Return Nothing
        End Function

        Public Function CreateElement(tagName As String) As IElement Implements IDocument.CreateElement
            Return Nothing
        End Function

        Public Function GetElement(x As Integer, y As Integer) As IElement Implements IDocument.GetElement
            Return Nothing
        End Function

        ''' <summary>
        ''' Nothing is written, unlike document.write in a browser, which adds the text to the page.
        ''' </summary>
        Public Sub Write(text As String) Implements IDocument.Write
        End Sub

        Public Overrides Function GetHashCode() As Integer Implements IDocument.GetHashCode
            Return MyBase.GetHashCode()
        End Function
    End Class
End Namespace
