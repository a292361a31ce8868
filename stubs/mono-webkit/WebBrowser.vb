' Stand-in browser engine for Mono's WinForms WebBrowser (no real engine runs on these machines).
' Mono.WebBrowser.Manager loads it as mono-webkit when MONO_BROWSER_ENGINE=webkit. It fetches pages
' over HTTP, parses them with HtmlAgilityPack and raises the load events on the UI thread; no script runs.
Namespace Mono.WebKit
    Public Class WebBrowser
        Inherits Global.Mono.WebKit.Shim.WebBrowserBase
        Implements INavigation

        Private host As Global.System.Windows.Forms.Control
        Private page As Page
        Private ReadOnly history As New List(Of String)
        Private index As Integer = -1
        Private loadId As Integer
        Private loading As Boolean
        Private ReadOnly cookies As New Global.System.Net.CookieContainer
        Private isOffline As Boolean
        ' No page is rendered: the pane shows the page's form fields and buttons, then its text.
        Private ReadOnly view As New Global.System.Windows.Forms.FlowLayoutPanel With {.FlowDirection = Global.System.Windows.Forms.FlowDirection.TopDown, .WrapContents = False, .AutoScroll = True}

        Public Overrides Function Load(handle As IntPtr, width As Integer, height As Integer) As Boolean
            host = Global.System.Windows.Forms.Control.FromHandle(handle)
            HtmlNode.ElementsFlags.Remove("form")
            view.Dock = Global.System.Windows.Forms.DockStyle.Fill
            host.Controls.Add(view)
            Return True
        End Function

        Public Overrides ReadOnly Property Initialized As Boolean
            Get
                Return True
            End Get
        End Property

        Public Overrides ReadOnly Property Window As IWindow
            Get
                Return If(page Is Nothing, Nothing, page.Window)
            End Get
        End Property

        Public Overrides ReadOnly Property Document As IDocument
            Get
                Return If(page Is Nothing, Nothing, page.Document)
            End Get
        End Property

        Public Overrides Property Offline As Boolean
            Get
                Return isOffline
            End Get
            Set(value As Boolean)
                isOffline = value
            End Set
        End Property

        Public Overrides ReadOnly Property Navigation As INavigation
            Get
                Return Me
            End Get
        End Property

        Public Overrides Sub Shutdown()
            loadId += 1
        End Sub

        Public Overrides Sub FocusIn(focus As FocusOption)
        End Sub

        Public Overrides Sub FocusOut()
        End Sub

        Public Overrides Sub Activate()
        End Sub

        Public Overrides Sub Deactivate()
        End Sub

        Public Overrides Sub Resize(width As Integer, height As Integer)
        End Sub

        ''' <summary>
        ''' The Render overloads draw nothing and ExecuteScript runs nothing, unlike a real engine,
        ''' which shows the given content or runs the script.
        ''' </summary>
        Public Overrides Sub Render(data As Byte())
        End Sub

        Public Overrides Sub Render(html As String)
        End Sub

        Public Overrides Sub Render(html As String, uri As String, contentType As String)
        End Sub

        Public Overrides Sub ExecuteScript(script As String)
        End Sub

        ' ---- INavigation ----
        Public ReadOnly Property CanGoBack As Boolean Implements INavigation.CanGoBack
            Get
                Return index > 0
            End Get
        End Property

        Public ReadOnly Property CanGoForward As Boolean Implements INavigation.CanGoForward
            Get
                Return index < history.Count - 1
            End Get
        End Property

        Public ReadOnly Property HistoryCount As Integer Implements INavigation.HistoryCount
            Get
                Return history.Count
            End Get
        End Property

        Public Function Back() As Boolean Implements INavigation.Back
            Return Move(-1)
        End Function

        Public Function Forward() As Boolean Implements INavigation.Forward
            Return Move(1)
        End Function

        ' WinForms has already dropped its Document; with nowhere to go the current page finishes again.
        Private Function Move(delta As Integer) As Boolean
            Dim target As Integer = index + delta
            If target < 0 OrElse target >= history.Count Then
                Refinish()
                Return False
            End If
            index = target
            Start(history(index), Nothing, False)
            Return True
        End Function

        ''' <summary>
        ''' Does nothing, unlike a browser's Home, which goes to the home page.
        ''' </summary>
        Public Sub Home() Implements INavigation.Home
        End Sub

        Public Sub Reload() Implements INavigation.Reload
            Reload(ReloadOption.None)
        End Sub

        ''' <summary>
        ''' The option is ignored and the page's URL is fetched again by GET without any post data,
        ''' unlike a browser, which can resend the post of a page reached through a form.
        ''' </summary>
        Public Sub Reload([option] As ReloadOption) Implements INavigation.Reload
            If page Is Nothing Then Return
            Start(page.Url, Nothing, False)
        End Sub

        ' A late response of the stopped load is dropped; the page shown finishes again.
        Public Sub [Stop]() Implements INavigation.Stop
            If Not loading Then Return
            loading = False
            loadId += 1
            Refinish()
        End Sub

        ''' <summary>
        ''' Both Go(index) overloads do nothing, unlike a browser, which moves that many steps
        ''' through its history.
        ''' </summary>
        Public Sub Go(index As Integer) Implements INavigation.Go
        End Sub

        Public Sub Go(index As Integer, relative As Boolean) Implements INavigation.Go
        End Sub

        Public Sub Go(url As String) Implements INavigation.Go
            If url Is Nothing OrElse url.Trim() = "" Then Return
            url = url.Trim()
            If Not url.Contains("://") Then url = "http://" & url
            Dim u As Uri = Nothing
            If Not Uri.TryCreate(url, UriKind.Absolute, u) Then Return
            Start(u.AbsoluteUri, Nothing, True)
        End Sub

        Public Sub Go(url As String, flags As LoadFlags) Implements INavigation.Go
            Go(url)
        End Sub

        Private Sub Refinish()
            If page IsNot Nothing Then RaiseLoadFinished(page.Url)
        End Sub

        Friend Function NewWindowCancelled() As Boolean
            Return RaiseCreateNewWindow()
        End Function

        ' LoadStarted is raised before this returns; the page is fetched on a worker thread and
        ' committed back on the UI thread.
        Friend Sub Start(url As String, postData As String, addToHistory As Boolean)
            loadId += 1
            Dim id As Integer = loadId
            loading = True
            RaiseLoadStarted(url)
            Global.System.Threading.ThreadPool.QueueUserWorkItem(
                Sub()
                    Dim finalUrl As String = url
                    Dim html As String
                    Try
                        ' A 4xx or 5xx status makes GetResponse throw a WebException, so the
                        ' message page below is shown instead of the body the server sent, which a
                        ' browser would display.
                        html = Fetch(url, postData, finalUrl)
                    Catch ex As Global.System.Exception
                        html = "<html><head><title>无法显示网页</title></head><body><p>无法显示网页：" &
                            Global.System.Net.WebUtility.HtmlEncode(ex.Message) & "</p></body></html>"
                    End Try
                    Try
                        host.BeginInvoke(New Action(Sub() Commit(id, finalUrl, html, addToHistory)))
                    Catch ex As Global.System.InvalidOperationException
                        ' The pane was closed while the page loaded.
                    End Try
                End Sub)
        End Sub

        Private Function Fetch(url As String, postData As String, ByRef finalUrl As String) As String
            Dim req As Global.System.Net.WebRequest = Global.System.Net.WebRequest.Create(url)
            req.Timeout = 15000
            Dim http = TryCast(req, Global.System.Net.HttpWebRequest)
            If http IsNot Nothing Then http.CookieContainer = cookies
            If postData IsNot Nothing Then
                Dim body As Byte() = Global.System.Text.Encoding.UTF8.GetBytes(postData)
                req.Method = "POST"
                req.ContentType = "application/x-www-form-urlencoded"
                Using s = req.GetRequestStream()
                    s.Write(body, 0, body.Length)
                End Using
            End If
            Using resp = req.GetResponse()
                finalUrl = resp.ResponseUri.AbsoluteUri
                ' Only the Content-Type header picks the encoding; a meta charset tag in the page
                ' is not read, unlike a browser.
                Dim enc As Global.System.Text.Encoding = Global.System.Text.Encoding.UTF8
                Dim m = Global.System.Text.RegularExpressions.Regex.Match(If(resp.ContentType, ""), "charset=([\w-]+)")
                If m.Success Then enc = Global.System.Text.Encoding.GetEncoding(m.Groups(1).Value)
                Using r As New Global.System.IO.StreamReader(resp.GetResponseStream(), enc)
                    Return r.ReadToEnd()
                End Using
            End Using
        End Function

        Private Sub ShowPage()
            view.Controls.Clear()
            Dim p As Page = page
            For Each n As HtmlNode In p.Html.DocumentNode.Descendants().Where(Function(x) x.Name = "input" OrElse x.Name = "textarea" OrElse x.Name = "button").ToList()
                Dim el As New Element(p, n)
                Dim kind As String = n.GetAttributeValue("type", If(n.Name = "input", "text", "submit")).ToLowerInvariant()
                If kind = "submit" OrElse kind = "image" Then
                    Dim b As New Global.System.Windows.Forms.Button With {.Text = If(el.GetAttribute("value"), "").Trim(), .AutoSize = True}
                    If b.Text = "" Then b.Text = el.InnerText.Trim()
                    AddHandler b.Click, Sub() p.Click(el)
                    view.Controls.Add(b)
                ElseIf n.Name = "textarea" OrElse kind = "text" OrElse kind = "password" Then
                    Dim t As New Global.System.Windows.Forms.TextBox With {.Width = 300, .UseSystemPasswordChar = (kind = "password")}
                    t.Text = If(n.Name = "textarea", el.InnerText, el.GetAttribute("value"))
                    AddHandler t.TextChanged, Sub() If n.Name = "textarea" Then el.InnerText = t.Text Else el.SetAttribute("value", t.Text)
                    view.Controls.Add(New Global.System.Windows.Forms.Label With {.Text = n.GetAttributeValue("name", ""), .AutoSize = True})
                    view.Controls.Add(t)
                End If
            Next
            Dim text As String = page.Url & vbCrLf & vbCrLf & String.Join(vbCrLf, page.Body().InnerText.Split({vbCr, vbLf}, StringSplitOptions.RemoveEmptyEntries).Select(Function(l) HtmlEntity.DeEntitize(l).Trim()).Where(Function(l) l <> ""))
            view.Controls.Add(New Global.System.Windows.Forms.TextBox With {.Multiline = True, .ReadOnly = True, .Text = text, .Width = Math.Max(300, view.ClientSize.Width - 25), .Height = 400, .ScrollBars = Global.System.Windows.Forms.ScrollBars.Vertical})
        End Sub

        Private Sub Commit(id As Integer, url As String, html As String, addToHistory As Boolean)
            If id <> loadId Then Return
            loading = False
            page = New Page(Me, url, html)
            If addToHistory Then
                If index < history.Count - 1 Then history.RemoveRange(index + 1, history.Count - index - 1)
                history.Add(url)
                index = history.Count - 1
            ElseIf index >= 0 Then
                history(index) = url
            End If
            ShowPage()
            RaiseLoadCommited(url)
            RaiseProgressChanged(100, 100)
            RaiseLoadFinished(url)
        End Sub
    End Class
End Namespace
