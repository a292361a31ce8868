' Sign-in and the fetch jobs, against the console stand-in that run.sh starts.
<Collection("ui")>
Public Class FetchTests
    Private Const Tool As String = "http://xuri.p4p.sogou.com/wordrecom/init.action?tool_nav=3&http_request_head_menu_param=2,3"

    Private Shared Sub SignIn()
        Run(Sub()
                ' A start date of today keeps the trial open. Clearing VipUserID makes the account
                ' be read afresh, and clearing Messages lets the wait below see only this sign-in.
                RegStartDate = GetNowDate
                VipUserID = ""
                Messages.Clear()
                Main.登录搜狗帐户ToolStripMenuItem.PerformClick()
            End Sub)
        WaitLoaded()
        Run(Sub()
                Dim d As HtmlDocument = Main.wbwMain.Document
                Dim inputs As HtmlElementCollection = d.GetElementsByTagName("input")
                ' Fills the login page's first two input elements by position, then clicks the
                ' element with id login, so the page must keep that order.
                inputs(0).SetAttribute("value", "demo")
                inputs(1).SetAttribute("value", "secret")
                d.GetElementById("login").InvokeMember("click")
            End Sub)
        ' Done only once the account name demo is stored and the success message has been
        ' reported.
        WaitFor(Function() VipUserID = "demo" AndAlso Messages.Any(Function(m) m.Contains("验证登录成功")))
    End Sub

    Private Shared Sub EnsureSignedIn()
        ' Signs in only when demo is not already held, so tests in the ui collection share one
        ' sign-in.
        If Run(Function() VipUserID) <> "demo" Then SignIn()
    End Sub

    ' Read on the UI thread, inside WaitFor.
    Private Shared Function Info() As String
        ' The form is read on the UI thread, where WaitFor runs this.
        Return My.MyProject.Forms.frmShowErrorInfo.txtErrorInfo.Text
    End Function

    ' Rows of the related list whose keyword holds the basic keyword, each with two figures 1 to 100.
    Private Shared Function RowsFor(lines As String(), kw As String) As Integer
        ' A row counts when its first tab field contains kw and every later field has a Val from 1
        ' to 100. For example, "ab\t40\t7" counts for a, but a row holding 0, 101 or text does
        ' not.
        Return lines.Count(Function(r) r.Split(vbTab(0))(0).Contains(kw) AndAlso r.Split(vbTab(0)).Skip(1).All(Function(n) Val(n) >= 1 AndAlso Val(n) <= 100))
    End Function

    <Fact>
    Public Sub Sign_in_reads_the_account_and_opens_the_tool()
        SignIn()
        Assert.Equal(Tool, Run(Function() Main.wbwMain.Url.ToString()))
    End Sub

    <Fact>
    Public Sub Batch_fetch_reads_every_page_of_each_keyword()
        EnsureSignedIn()
        Run(Sub()
                Fill(Basic, "鲜花", "绿植")
                Fill(Similar)
                ' The rows are read right after this click, so the click returns only once the
                ' whole batch has ended.
                Main.btnStart.PerformClick()
            End Sub)
        Dim got As String() = Run(Function() Rows(Similar))
        ' Two keywords give 25 rows each, in keyword order. All 50 rows must differ, so no page is
        ' read twice, and the file must match the list row for row.
        Assert.Equal(50, got.Length)
        Assert.Equal(25, RowsFor(got.Take(25).ToArray(), "鲜花"))
        Assert.Equal(25, RowsFor(got.Skip(25).ToArray(), "绿植"))
        Assert.Equal(50, got.Distinct().Count())
        Assert.Equal(got, File.ReadAllLines(Path.Combine(Work, "SimilarKeyWord.txt"), Text.Encoding.Default))
        Assert.True(Run(Function() Main.btnStart.Enabled))
    End Sub

    <Fact>
    Public Sub Start_refuses_without_sign_in_or_keywords()
        Run(Sub()
                VipUserID = ""
                Fill(Basic, "鲜花")
                Fill(Similar)
                Main.btnStart.PerformClick()
            End Sub)
        WaitLoaded()
        ' Without a sign-in, Start sends the browser to the site's home page instead of fetching.
        Assert.Equal("http://p4p.sogou.com/", Run(Function() Main.wbwMain.Url.ToString()))
        Run(Sub()
                VipUserID = "demo"
                Fill(Basic)
            End Sub)
        ' The click is posted so the test can poll the message window while the handler runs. An
        ' empty basic list must give that message, add no rows and leave Start enabled.
        Post(Sub() Main.btnStart.PerformClick())
        WaitFor(Function() Info().Contains("请先添加基础词"))
        Run(Sub()
                Assert.Empty(Similar.Items)
                Assert.True(Main.btnStart.Enabled)
            End Sub)
    End Sub

    <Fact>
    Public Sub Pause_then_continue_resumes_at_the_next_keyword()
        EnsureSignedIn()
        Run(Sub()
                Fill(Basic, "甲", "乙", "丙")
                Fill(Similar)
            End Sub)
        Post(Sub() Main.btnStart.PerformClick())
        ' Waits for the first rows so the run is under way before pausing.
        WaitFor(Function() Similar.Items.Count > 0)
        ' Continue pressed before the pause has taken effect lets the same run go on; the next pause halts it.
        Run(Sub()
                Main.btnPause.PerformClick()
                Main.btnPause.PerformClick()
                Main.btnPause.PerformClick()
            End Sub)
        WaitFor(Function() Info().Contains("已成功暂停"))
        ' The pause takes hold at a keyword boundary: exactly 25 rows, all for the first keyword.
        Assert.Equal(25, RowsFor(Run(Function() Rows(Similar)), "甲"))
        Assert.Equal(25, Run(Function() Similar.Items.Count))
        ' Another press continues the run, which finishes the second and third keywords for 75
        ' rows in all. The wait allows up to 60.
        Post(Sub() Main.btnPause.PerformClick())
        WaitFor(Function() Main.btnStart.Enabled, 60)
        Dim got As String() = Run(Function() Rows(Similar))
        Assert.Equal(75, got.Length)
        Assert.Equal(25, RowsFor(got.Skip(25).Take(25).ToArray(), "乙"))
        Assert.Equal(25, RowsFor(got.Skip(50).ToArray(), "丙"))
    End Sub

    <Fact>
    Public Sub Stop_ends_the_run_and_the_next_starts_from_the_first()
        EnsureSignedIn()
        Run(Sub()
                Fill(Basic, "甲", "乙")
                Fill(Similar)
            End Sub)
        Post(Sub() Main.btnStart.PerformClick())
        WaitFor(Function() Similar.Items.Count > 0)
        Answer = DialogResult.Yes
        ' 开始获取 stays off until the run has ended its keyword and seen the stop.
        Run(Sub()
                Main.btnStop.PerformClick()
                Assert.False(Main.btnStart.Enabled)
            End Sub)
        WaitFor(Function() Info().Contains("已成功结束"))
        ' The run ended after the first keyword, leaving its 25 rows.
        Assert.Equal(25, Run(Function() Similar.Items.Count))
        ' The next run starts again from 甲, so rows 25 to 49 belong to it, 75 rows in all.
        Run(Sub() Main.btnStart.PerformClick())
        Dim got As String() = Run(Function() Rows(Similar))
        Assert.Equal(75, got.Length)
        Assert.Equal(25, RowsFor(got.Skip(25).Take(25).ToArray(), "甲"))
        ' A stop while paused: the next run starts from the first keyword too.
        Post(Sub() Main.btnStart.PerformClick())
        ' More than 75 rows means the third run is under way.
        WaitFor(Function() Similar.Items.Count > 75)
        Run(Sub() Main.btnPause.PerformClick())
        WaitFor(Function() Info().Contains("已成功暂停"))
        ' Pausing after 甲 leaves 100 rows. The stop and the run after it add 甲 and 乙, for 150 rows
        ' with 甲 at rows 100 to 124.
        Run(Sub() Main.btnStop.PerformClick())
        Run(Sub() Main.btnStart.PerformClick())
        got = Run(Function() Rows(Similar))
        Assert.Equal(150, got.Length)
        Assert.Equal(25, RowsFor(got.Skip(100).Take(25).ToArray(), "甲"))
    End Sub

    <Fact>
    Public Sub Keywords_are_percent_encoded_as_utf8()
        ' Each non-ASCII character becomes its UTF-8 bytes as uppercase %XX: two bytes for é and
        ' three each for the other two. Plain a is kept as it is.
        Assert.Equal("a%C3%A9%E0%A4%95%E4%B8%AD", Run(Function() sUTF8("aéक中")))
    End Sub

    <Fact>
    Public Sub Context_menus_fetch_the_focused_word_of_either_list()
        EnsureSignedIn()
        Run(Sub()
                Fill(Basic, "甲", "乙")
                Fill(Similar, "玫瑰" & vbTab & "1" & vbTab & "2", "百合" & vbTab & "3" & vbTab & "4")
                ' The focused basic word 乙 adds 25 rows after the two existing ones. Then the
                ' focused related word 百合 adds 25 more, for 52 rows, with the new ones from row
                ' 27.
                Basic.FocusedItem = Basic.Items(1)
                Main.获取当前ToolStripMenuItem.PerformClick()
                Assert.Equal(25, RowsFor(Rows(Similar).Skip(2).ToArray(), "乙"))
                Similar.FocusedItem = Similar.Items(1)
                Main.获取当前词的相关词ToolStripMenuItem.PerformClick()
                Assert.Equal(52, Similar.Items.Count)
                Assert.Equal(25, RowsFor(Rows(Similar).Skip(27).ToArray(), "百合"))
            End Sub)
    End Sub
End Class
