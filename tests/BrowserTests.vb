Imports System.Net
Imports System.Reflection
Imports System.Threading

' The browser bar and the address box, on pages served here on 127.0.0.1.
<Collection("ui")>
Public Class BrowserTests
    ''' <summary>
    ''' The fixed local port must be free on the test machine. The listener prefix and the addresses
    ''' the tests enter share this one value.
    ''' </summary>
    Private Const Site As String = "http://127.0.0.1:18431/"
    Private Shared server As HttpListener

    Private Shared Sub Serve()
        ' The shared listener starts once per run. Adding the same prefix to a second listener
        ' would fail.
        If server IsNot Nothing Then Return
        server = New HttpListener
        server.Prefixes.Add(Site)
        server.Start()
        Dim t As New Thread(
            Sub()
                Do
                    Dim c As HttpListenerContext = server.GetContext()
                    ' Each page's title and body are its own path, so /a has the title a. Shown
                    ' relies on this to tell pages apart.
                    Dim name As String = c.Request.Url.AbsolutePath.Trim("/"c)
                    ' /slow holds its reply three seconds so Stop can be pressed while it is still
                    ' loading.
                    If name = "slow" Then Thread.Sleep(3000)
                    Dim b As Byte() = Text.Encoding.UTF8.GetBytes("<html><head><title>" & name & "</title></head><body>page " & name & "</body></html>")
                    c.Response.ContentType = "text/html; charset=utf-8"
                    c.Response.OutputStream.Write(b, 0, b.Length)
                    c.Response.Close()
                Loop
            End Sub)
        ' A background thread, so the endless loop does not keep the process alive.
        t.IsBackground = True
        t.Start()
    End Sub

    Private Shared Sub Enter(url As String)
        Run(Sub()
                Main.ToolURL.Text = url
                ' Calls the protected OnKeyDown through reflection so the address box gets an
                ' Enter key as if typed.
                GetType(ToolStripControlHost).GetMethod("OnKeyDown", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(Main.ToolURL, {New KeyEventArgs(Keys.Enter)})
            End Sub)
        WaitLoaded()
    End Sub

    Private Shared Function Shown() As String
        Return Run(Function() Main.wbwMain.Document.Title & " " & Main.wbwMain.Url.ToString())
    End Function

    Private Shared Function History() As String()
        Return Run(Function() Main.ToolURL.Items.Cast(Of Object).Select(Function(u) u.ToString()).ToArray())
    End Function

    <Fact>
    Public Sub Address_box_and_bar_buttons_drive_the_pane()
        Serve()
        Enter(Site & "a")
        Assert.Equal("a " & Site & "a", Shown())
        Enter(Site & "b")
        Assert.Equal("b " & Site & "b", Shown())
        ' Only the last two entries are checked, since earlier tests may have added others.
        Assert.Equal({Site & "a", Site & "b"}, History().Skip(History().Length - 2))

        Run(Sub() Main.ToolBack.PerformClick())
        WaitLoaded()
        Assert.Equal("a " & Site & "a", Shown())
        ' Going back must not add a second copy of a; it moves a to the end of the history.
        Assert.Equal(1, History().Count(Function(u) u = Site & "a"))
        Assert.Equal(Site & "a", History().Last())

        Run(Sub() Main.ToolForward.PerformClick())
        WaitLoaded()
        Assert.Equal("b " & Site & "b", Shown())

        Run(Sub()
                Main.ToolRefresh.PerformClick()
                ' Refresh must start a new load at once, so ReadyState is Loading before
                ' WaitLoaded.
                Assert.Equal(WebBrowserReadyState.Loading, Main.wbwMain.ReadyState)
            End Sub)
        WaitLoaded()
        Assert.Equal("b " & Site & "b", Shown())

        Run(Sub()
                Main.wbwMain.Navigate(Site & "slow")
                Main.ToolStop.PerformClick()
                ' Stop right after navigating to /slow must leave the pane Complete on the old
                ' page.
                Assert.Equal(WebBrowserReadyState.Complete, Main.wbwMain.ReadyState)
            End Sub)
        ' Waits past the three-second delay so a late reply would have shown. The pane must still
        ' show b.
        Thread.Sleep(3500)
        Assert.Equal("b " & Site & "b", Shown())
    End Sub
End Class
