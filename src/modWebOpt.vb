' Provides web helpers: a network check, a page download decoded with either the default ANSI code
' page or UTF-8, and two routines that click a link in the document a WebBrowser control currently
' holds. One routine finds the link by its HTML content, the other by its text. Download and click
' errors are skipped rather than raised.
Imports System.IO
Imports System.Net
Imports System.Text
Imports System.Windows.Forms.WebBrowser
Module modWebOpt
    ''' <summary>
    ''' Reports whether any network connection is up, not whether a particular server can be
    ''' reached.
    ''' </summary>
    Public Function OnLineYesOrNot() As Boolean
        On Error Resume Next
        Application.DoEvents()
        If My.Computer.Network.IsAvailable Then
            OnLineYesOrNot = True
        Else
            OnLineYesOrNot = False
        End If
    End Function
    ''' <summary>
    ''' A BianMa other than 1 or 2, or a failed request, leaves the result Nothing, since errors are
    ''' skipped.
    ''' </summary>
    Public Function GetWebCode(strWebUrl As String, Optional BianMa As Byte = 1) As String  '获取网页源码，UTF8编码为2，GB2312编码为1
        On Error Resume Next
        Application.DoEvents()
        Dim MyWebClient As New WebClient
        Select Case BianMa
            Case 1 'gb2312
                Dim MyReader As StreamReader = New StreamReader(MyWebClient.OpenRead(strWebUrl), System.Text.Encoding.Default)
                GetWebCode = MyReader.ReadToEnd
                MyReader.Close()
            Case 2 'utf-8
                Dim MyReader As StreamReader = New StreamReader(MyWebClient.OpenRead(strWebUrl), System.Text.Encoding.UTF8)
                GetWebCode = MyReader.ReadToEnd
                MyReader.Close()
        End Select
    End Function
    ''' <summary>
    ''' Clicks only the first anchor whose outer HTML contains url, then stops.
    ''' </summary>
    Public Sub hrefclick(wbwWeb As WebBrowser, url As String)
        On Error Resume Next
        Application.DoEvents()
        Dim hrefs As HtmlElementCollection = wbwWeb.Document.GetElementsByTagName("A")
        For Each hrefs_one As HtmlElement In hrefs
            Application.DoEvents()
            If hrefs_one.OuterHtml.IndexOf(url) > 0 Then   'outerHtml包含us的。
                hrefs_one.Focus()     '让这个元素获取焦点。 这样便会触发鼠标停留的效果。
                hrefs_one.InvokeMember("click")    '触发单击元素的动作。
                Exit For
            End If
        Next
    End Sub
    ''' <summary>
    ''' Counts anchors from 1, so intCount skips that many leading anchors. With intCount 2, the
    ''' first anchor at position 3 or later whose text exactly equals InnerText is clicked.
    ''' </summary>
    Public Sub hrefclickTxt(wbwWeb As WebBrowser, InnerText As String, intCount As Integer)
        On Error Resume Next
        Application.DoEvents()
        Dim hrefs As HtmlElementCollection = wbwWeb.Document.GetElementsByTagName("A")
        Dim i As Integer
        For Each hrefs_one As HtmlElement In hrefs
            Application.DoEvents()
            i = i + 1
            If hrefs_one.InnerText = InnerText And i > intCount Then
                hrefs_one.Focus()     '让这个元素获取焦点。 这样便会触发鼠标停留的效果。
                hrefs_one.InvokeMember("click")    '触发单击元素的动作。
                Exit For
            End If
        Next
    End Sub
End Module
