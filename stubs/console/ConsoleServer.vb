' Stand-in for the ad platform's web console: the sign-in page (p4p.sogou.com), the index page whose
' header names the account, and the keyword tool with its paged results (xuri.p4p.sogou.com). It
' serves the markup that frmMain and modAdmin read. Related words and figures are computed from the
' keyword sent. It also stands in for the maker's site (www.softsite.example, the configured home page)
' and its online counter and ad strip (www.softhost.example): any request for those two hosts gets a
' plain page naming the host and path asked for. Usage: mono console.exe [port] (80 by default;
' /etc/hosts points the hosts here).
Public Module ConsoleServer
    Public Const ToolPath As String = "/wordrecom/init.action"
    Public Const PageSize As Integer = 10
    Private signedIn As String = ""
    Private ReadOnly Modifiers As String() = {"价格", "多少钱", "哪家好", "公司", "厂家", "批发", "排名", "图片",
        "怎么样", "官网", "报价", "品牌", "加盟", "维修", "招聘", "培训", "网站", "电话", "地址", "大全",
        "哪里有", "有限公司", "排行榜", "推荐", "专卖"}

    Public Sub Main(args As String())
        Dim listener As New HttpListener
        listener.Prefixes.Add("http://*:" & If(args.Length > 0, args(0), "80") & "/")
        listener.Start()
        Console.WriteLine("console stand-in listening")
        Do
            Dim c As HttpListenerContext = listener.GetContext()
            Try
                Serve(c)
            Catch ex As Exception
                c.Response.StatusCode = 500
            End Try
            c.Response.Close()
        Loop
    End Sub

    Private Sub Serve(c As HttpListenerContext)
        Dim req As HttpListenerRequest = c.Request
        Dim form = HttpUtility.ParseQueryString(New IO.StreamReader(req.InputStream, Text.Encoding.UTF8).ReadToEnd())
        Dim query = HttpUtility.ParseQueryString(req.Url.Query, Text.Encoding.UTF8)
        Dim html As String
        Select Case req.Url.Host & req.Url.AbsolutePath
            Case "p4p.sogou.com/login"
                If Trim(form("user")) = "" OrElse form("password") = "" Then
                    html = SignInPage("请输入帐户名和密码。")
                Else
                    signedIn = Trim(form("user"))
                    c.Response.Redirect("http://xuri.p4p.sogou.com/index/init.action?http_request_head_menu_param=0")
                    Return
                End If
            Case "xuri.p4p.sogou.com/index/init.action"
                html = "<html><head><title>搜狗推广</title></head><body><div id=""header""><a href=""http://xuri.p4p.sogou.com"">" &
                    HttpUtility.HtmlEncode(signedIn) & " | 帐户信息</a> <a href=""/logout"">退出</a></div><p>欢迎使用搜狗推广管理平台。</p></body></html>"
            Case "xuri.p4p.sogou.com" & ToolPath
                html = ToolPage("", 1)
            Case "xuri.p4p.sogou.com/wordrecom/search.action"
                html = ToolPage(Trim(query("kw")), Math.Max(1, Val(query("page"))))
            Case Else
                If req.Url.Host = "www.softsite.example" OrElse req.Url.Host = "www.softhost.example" Then
                    Dim asked As String = HttpUtility.HtmlEncode(req.Url.Host & req.Url.AbsolutePath)
                    html = "<html><head><title>" & asked & "</title></head><body><p>" & asked & "</p></body></html>"
                Else
                    html = SignInPage("")
                End If
        End Select
        Dim bytes As Byte() = Text.Encoding.UTF8.GetBytes(html)
        c.Response.ContentType = "text/html; charset=utf-8"
        c.Response.OutputStream.Write(bytes, 0, bytes.Length)
    End Sub

    Private Function SignInPage(message As String) As String
        Return "<html><head><title>搜狗推广 登录</title></head><body><p>" & message & "</p>" &
            "<form action=""/login"" method=""post"">帐户名：<input type=""text"" name=""user""> 密码：<input type=""password"" name=""password"">" &
            "<input type=""submit"" id=""login"" value=""登录""></form></body></html>"
    End Function

    ' The related words of a keyword: the keyword with each modifier, in order.
    Public Function RelatedWords(kw As String) As String()
        Return Modifiers.Select(Function(m, i) If(i Mod 3 = 2, m & kw, kw & m)).ToArray()
    End Function

    ' A figure from 1 to 100 that depends on the word alone.
    Public Function Figure(word As String, salt As Integer) As Integer
        Dim h As Integer = salt
        For Each ch As Char In word
            h = (h * 31 + AscW(ch)) Mod 99991
        Next
        Return h Mod 100 + 1
    End Function

    Private Function ToolPage(kw As String, page As Integer) As String
        Dim sb As New Text.StringBuilder("<html><head><title>关键词工具</title></head><body><div class=""nav"">")
        For i As Integer = 1 To 80
            sb.Append("<a href=""" & ToolPath & "?tool_nav=3&amp;http_request_head_menu_param=2,3&amp;cat=" & i & """>行业" & i & "</a> ")
        Next
        sb.Append("</div><ul><li id=""re-tab20"">按关键词推荐</li></ul>")
        sb.Append("<form action=""/wordrecom/search.action"" method=""get""><textarea id=""addKeySearchInput0"" name=""kw"">" & HttpUtility.HtmlEncode(kw) & "</textarea>")
        sb.Append("<input type=""submit"" id=""addKeyGetKey0"" value=""获取""></form><table id=""addKeySearchKeyTable_keyByKey0"">")
        Dim words As String() = If(kw = "", New String() {}, RelatedWords(kw))
        For Each w As String In words.Skip((page - 1) * PageSize).Take(PageSize)
            Dim e As String = HttpUtility.HtmlEncode(w)
            sb.Append("<tr keyword=""" & e & """><td>" & e & "</td><td><img src=""/img/j2.jpg"" width=""" & Figure(w, 7) &
                "%""></td><td><img src=""/img/j22.jpg"" width=""" & Figure(w, 13) & "%""></td></tr>")
        Next
        sb.Append("</table><div class=""pager"">")
        If page * PageSize < words.Length Then
            sb.Append("<a href=""/wordrecom/search.action?kw=" & HttpUtility.UrlEncode(kw) & "&amp;page=" & (page + 1) & """>下一页</a>")
        Else
            sb.Append("<span class=""next"" disabled>下一页</span>")
        End If
        Return sb.Append("</div></body></html>").ToString()
    End Function
End Module
