''' <summary>
''' Checks that starting the program reads its settings on the UI thread and fills the window title,
''' start page and both keyword lists from the files the fixture writes.
''' </summary>
<Collection("ui")>
Public Class StartupTests
    <Fact>
    Public Sub Start_fills_settings_title_and_both_lists()
        Run(Sub()
                Assert.Equal("http://www.softsite.example/", SoftUrl)
                Assert.Equal("3", LimTimeNum)
                Assert.Equal(CByte(10), SEOkyNum)
            End Sub)
        ' Start captured these values once the form first settled, so what other tests do to the
        ' form cannot change them.
        Assert.Equal("红阳搜狗竞价相关词批量获取工具 V2012 build 09.20 - www.softsite.example", StartTitle)
        Assert.Equal("www.softsite.example/", StartPage)
        Assert.Equal({"鲜花", "绿植"}, StartBasic)
        Assert.Equal({"鲜花价格" & vbTab & "40" & vbTab & "7"}, StartSimilar)
    End Sub
End Class
