''' <summary>
''' Collects related keywords through the embedded browser. Each basic keyword in lstBasicKw is
''' entered into a keyword-recommendation page in wbwMain, and the word plus two percentage values
''' scraped from each result row are appended to lstSimilarKw. Both lists are filled from
''' BasicKeyWord.txt and SimilarKeyWord.txt in the current directory on the first timer tick. They
''' are written back after edits, deletions, each finished keyword and on closing. The batch in
''' btnStart_Click is steered by boolPause, boolStop and boolRunning, which the pause and stop
''' buttons set and the loop polls between keywords, and by a Static index that lets a paused run
''' resume. List and browser work runs on the UI thread, and Application.DoEvents inside the loops
''' lets other handlers run while a batch is in progress.
''' </summary>
Public Class frmMain
    ''' <summary>
    ''' Matches TxtToListView's parameters so the loader threads can marshal that call onto the UI
    ''' thread through Invoke.
    ''' </summary>
    Public Delegate Sub DelegateSub(ByVal txtPath As String, ByVal lstName As ListView, ByVal lei As Byte)
    ''' <summary>
    ''' True once a pause has been requested. The batch loop checks it before each keyword, and only
    ''' btnStart_Click or a resume in btnPause_Click sets it back to False.
    ''' </summary>
    Private boolPause As Boolean
    ''' <summary>
    ''' True when no batch is running or a stop has been requested. Column sorting and address-box
    ''' navigation work only while it is True, and btnStart_Click restarts from the first keyword
    ''' when it finds it True.
    ''' </summary>
    Private boolStop As Boolean
    ' True while btnStart_Click's loop over the basic keywords runs.
    Private boolRunning As Boolean

    ''' <summary>
    ''' Timer1 reading taken at the start of whichever wait loop GetSimilarKw is in; all three of
    ''' its timeouts share it.
    ''' </summary>
    Private lngStartTime As Long

    ''' <summary>
    ''' Set True while wbwMain_Navigated rewrites the address list, so ToolURL_KeyDown ignores Enter
    ''' during that time.
    ''' </summary>
    Private mbDontNavigateNow As Boolean
    ''' <summary>
    ''' When True, wbwMain_NewWindow cancels new windows and sends the active element's href to
    ''' wbwSeo instead; frmMain_Load sets it False.
    ''' </summary>
    Private boolNewOpen As Boolean

    ''' <summary>
    ''' Raises both flags so a running batch leaves at its next check, then saves both lists. On
    ''' Error Resume Next lets the close continue even if a step fails.
    ''' </summary>
    Private Sub frmMain_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        On Error Resume Next

        Application.DoEvents()

        boolPause = True
        boolStop = True

        ShowErrorInfo("正在保存基础词及相关词，请稍等……" & vbCrLf & vbCrLf & "保存好后程序将自动关闭……", 0, False)

        ' Uses the same file names and third arguments that LoadBasicKw and LoadSimilarKw pass to
        ' TxtToListView at startup.
        ListViewToTxt(Environment.CurrentDirectory & "\BasicKeyWord.txt", lstBasicKw, 1)
        ListViewToTxt(Environment.CurrentDirectory & "\SimilarKeyWord.txt", lstSimilarKw, 3)

        frmShowErrorInfo.Close()
    End Sub

    ''' <summary>
    ''' Appends each non-blank line of the TextBox, trimmed, to lstBasicKw. Duplicates are kept, and
    ''' nothing is written to disk here; SaveLst does that.
    ''' </summary>
    Public Sub AddTxtToListview(ByVal txtName As TextBox)
        On Error Resume Next

        Application.DoEvents()

        Dim i As Integer
        For i = 0 To txtName.Lines.GetUpperBound(0)
            Application.DoEvents()
            If txtName.Lines(i).Trim <> "" Then lstBasicKw.Items.Add(txtName.Lines(i).Trim)
        Next

    End Sub

    ''' <summary>
    ''' Empties lstBasicKw without asking and without saving, so BasicKeyWord.txt keeps its old
    ''' words until the list is saved again.
    ''' </summary>
    Public Sub Clearlst()
        On Error Resume Next

        lstBasicKw.Items.Clear()

    End Sub

    ''' <summary>
    ''' Writes lstBasicKw to the same file and with the same third argument that LoadBasicKw uses to
    ''' read it.
    ''' </summary>
    Public Sub SaveLst()
        On Error Resume Next

        ListViewToTxt(Environment.CurrentDirectory & "\BasicKeyWord.txt", lstBasicKw, 1)

    End Sub

    ''' <summary>
    ''' Sets up the window, the browsers and both list views. The list columns are created before
    ''' tmrSeoClick is enabled, so the rows added on its first tick land in a Details view that
    ''' already has its columns.
    ''' </summary>
    Private Sub frmMain_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        On Error Resume Next

        Application.DoEvents()

        If OnLineYesOrNot() = False Then
            ShowErrorInfo("抱歉！您的电脑目前未连网，不能使用本软件……", 5, True)
        End If

        ShowErrorInfo("正在连接服务器 及 加载窗体，请稍等……", 0, False)
        SoftVer = "V2012 build 09.20"

        Call LoadConfig()

        If SoftOnOff = "0" Then
            ShowErrorInfo("对不起，软件停止使用，原因如下：" & vbCrLf & vbCrLf & SoftOffInfo, 10, True)
        End If

        frmShowErrorInfo.Close()

        Me.Text = SoftName & " " & SoftVer & " - " & TitleAd

        Call UpdateYesNot()
        Call LoadSetSoftStartDate()

        wbwOnline.ScriptErrorsSuppressed = True
        wbwgg.ScriptErrorsSuppressed = True
        wbwMain.ScriptErrorsSuppressed = True
        wbwSeo.ScriptErrorsSuppressed = True

        wbwOnline.Navigate("http://www.softhost.example/Soft_Server/online/SogouSimilar_online.asp?at=SogouSimilar")
        wbwgg.Navigate("http://www.softhost.example/Soft_Server/Ad/SogouSimilar_gg.asp")

        客服QQToolStripMenuItem.Text = "客服QQ：" & QQ & "(点击复制)"
        QQ群ToolStripMenuItem.Text = "QQ群：" & QQGroup & "(点击复制)"

        ' Both flags start True, meaning no batch is running: sorting and the address box work,
        ' and the first Start begins at keyword 0.
        boolPause = True
        boolStop = True
        boolNewOpen = False

        '设置关键词列表
        lstBasicKw.View = View.Details
        lstBasicKw.FullRowSelect = True
        lstBasicKw.GridLines = True
        lstBasicKw.LabelEdit = True
        lstBasicKw.ContextMenuStrip = menuBasicKw
        'View 控件将按列排序的集合添加到 Columns 集合中。 
        lstBasicKw.Columns.Add("基础词", lstBasicKw.Width - 5, HorizontalAlignment.Center)

        '设置相关词列表
        lstSimilarKw.View = View.Details
        lstSimilarKw.FullRowSelect = True
        lstSimilarKw.GridLines = True
        lstSimilarKw.LabelEdit = True
        lstSimilarKw.ContextMenuStrip = menuSimilarKw
        'View 控件将按列排序的集合添加到 Columns 集合中。 
        lstSimilarKw.Columns.Add("相关词", 300, HorizontalAlignment.Center)
        lstSimilarKw.Columns.Add("搜索量（相对比例值）单位：%", 300, HorizontalAlignment.Center)        '比如搜索量最强为 40  这个就是100%
        lstSimilarKw.Columns.Add("竞争激烈程序（相对比例值）单位：%", 300, HorizontalAlignment.Center)

        ' Loading waits for the first timer tick, and the tick handler disables the timer, so
        ' loading happens once after setup.
        tmrSeoClick.Enabled = True

    End Sub

    ''' <summary>
    ''' End terminates the process directly. FormClosing is not raised on this path, so its save
    ''' step does not run.
    ''' </summary>
    Private Sub 退出ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 退出ToolStripMenuItem.Click
        On Error Resume Next

        Application.DoEvents()

        End

    End Sub

    Private Sub 视频教程ToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles 视频教程ToolStripMenuItem.Click
        On Error Resume Next

        Application.DoEvents()

        OpenUrl(VideoUrl)

    End Sub

    Private Sub 客服QQToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 客服QQToolStripMenuItem.Click
        On Error Resume Next

        Application.DoEvents()

        ' Clears the clipboard first, then puts the QQ value on it as text.
        Clipboard.Clear()
        Clipboard.SetText(QQ)
        MsgBox("客服QQ号码已复制成功！", vbInformation + vbOKOnly, "复制成功")

    End Sub

    Private Sub QQ群ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles QQ群ToolStripMenuItem.Click
        On Error Resume Next

        Application.DoEvents()

        Clipboard.Clear()
        Clipboard.SetText(QQGroup)
        MsgBox("QQ群号码已复制成功！", vbInformation + vbOKOnly, "复制成功")

    End Sub

    Private Sub 软件官网ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 软件官网ToolStripMenuItem.Click
        On Error Resume Next

        Application.DoEvents()

        OpenUrl(SoftUrl)

    End Sub

    Private Sub btnAddKw_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddKw.Click
        On Error Resume Next

        ' Only opens frmAddKw; filling the list happens through AddTxtToListview, which is public.
        frmAddKw.Show()

    End Sub

    Private Sub wbwMain_DocumentCompleted(ByVal sender As Object, ByVal e As System.Windows.Forms.WebBrowserDocumentCompletedEventArgs)
        On Error Resume Next

        AddHandler CType(sender, WebBrowser).Document.Window.Error, AddressOf Window_Error

    End Sub

    ''' <summary>
    ''' Marks each script error in a hooked page as handled, so no browser error dialog appears.
    ''' Each DocumentCompleted handler in this class attaches it to the newly loaded window.
    ''' </summary>
    Private Sub Window_Error(ByVal sender As Object, ByVal e As HtmlElementErrorEventArgs)
        On Error Resume Next

        e.Handled = True

    End Sub

    ''' <summary>
    ''' Runs after every load, because each new document has its own window to hook.
    ''' </summary>
    Private Sub wbwOnline_DocumentCompleted(ByVal sender As Object, ByVal e As System.Windows.Forms.WebBrowserDocumentCompletedEventArgs) Handles wbwOnline.DocumentCompleted
        On Error Resume Next

        AddHandler CType(sender, WebBrowser).Document.Window.Error, AddressOf Window_Error

    End Sub

    Private Sub wbwgg_DocumentCompleted(ByVal sender As Object, ByVal e As System.Windows.Forms.WebBrowserDocumentCompletedEventArgs) Handles wbwgg.DocumentCompleted
        On Error Resume Next

        AddHandler CType(sender, WebBrowser).Document.Window.Error, AddressOf Window_Error

    End Sub

    Private Sub wbwSeo_DocumentCompleted(ByVal sender As Object, ByVal e As System.Windows.Forms.WebBrowserDocumentCompletedEventArgs)
        On Error Resume Next

        AddHandler CType(sender, WebBrowser).Document.Window.Error, AddressOf Window_Error

    End Sub

    ''' <summary>
    ''' Runs once: it disables itself, starts the two loader threads, then navigates wbwMain to
    ''' SoftUrl.
    ''' </summary>
    Private Sub tmrSeoClick_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrSeoClick.Tick
        On Error Resume Next

        Application.DoEvents()

        tmrSeoClick.Enabled = False

        ' The two loads fill different lists, so it does not matter which Invoke reaches the UI
        ' thread first.
        Dim td1 As New Threading.Thread(AddressOf LoadBasicKw)
        td1.Start()
        Dim td2 As New Threading.Thread(AddressOf LoadSimilarKw)
        td2.Start()

        wbwMain.Navigate(SoftUrl)

    End Sub

    ''' <summary>
    ''' Runs on a worker thread. Invoke blocks it until TxtToListView has run on the UI thread with
    ''' the basic file, lstBasicKw and 1.
    ''' </summary>
    Private Sub LoadBasicKw()
        Invoke(New DelegateSub(AddressOf TxtToListView), _
            New Object() {Environment.CurrentDirectory & "\BasicKeyWord.txt", lstBasicKw, CByte(1)})
    End Sub

    ''' <summary>
    ''' Same as LoadBasicKw, for the related-word file and list with 3.
    ''' </summary>
    Private Sub LoadSimilarKw()
        Invoke(New DelegateSub(AddressOf TxtToListView), _
            New Object() {Environment.CurrentDirectory & "\SimilarKeyWord.txt", lstSimilarKw, CByte(3)})
    End Sub

    ''' <summary>
    ''' Clears only the view; the emptied list reaches BasicKeyWord.txt at the next save, such as on
    ''' closing.
    ''' </summary>
    Private Sub btnClearKw1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClearKw1.Click
        On Error Resume Next

        Application.DoEvents()

        If lstBasicKw.Items.Count = 0 Then Exit Sub

        If MsgBox("您确定要清空基础词列表？（注意：不可恢复）", vbYesNo + vbQuestion, "清空基础词") = vbYes Then
            lstBasicKw.Items.Clear()
        End If

    End Sub

    Private Sub btnClearKw2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        On Error Resume Next

        Application.DoEvents()

        If lstSimilarKw.Items.Count = 0 Then Exit Sub

        If MsgBox("您确定要清空相关词列表？（注意：不可恢复）", vbYesNo + vbQuestion, "清空相关词") = vbYes Then
            lstSimilarKw.Items.Clear()
        End If

    End Sub

    ''' <summary>
    ''' Deletes the selected basic keywords after confirmation, then saves the list.
    ''' </summary>
    Private Sub 删除选中ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 删除选中ToolStripMenuItem.Click
        On Error Resume Next

        Application.DoEvents()

        If lstBasicKw.SelectedItems.Count = 0 Then Exit Sub

        If MsgBox("您确定删除选中的关键词？（注意：不可恢复）", vbYesNo + vbQuestion, "删除选中关键词") = vbNo Then Exit Sub

        Dim i As Long

        ' Walks the selection from last to first because SelectedIndices shrinks after each
        ' RemoveAt. Example: with rows 2 and 5 selected, removing 5 first leaves index 2 at
        ' position 0. Going forward would remove 2, leave only row 4 (formerly 5) in the
        ' collection, and then read past its end.
        For i = lstBasicKw.SelectedItems.Count - 1 To 0 Step -1
            Application.DoEvents()

            lstBasicKw.Items.RemoveAt(lstBasicKw.SelectedIndices(i))
        Next

        ' Rewrites the basic file straight away so the deletion survives a restart.
        ListViewToTxt(Environment.CurrentDirectory & "\BasicKeyWord.txt", lstBasicKw, 1)

    End Sub

    Private Sub 删除所有ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 删除所有ToolStripMenuItem.Click
        On Error Resume Next

        ' Passes Nothing for sender and e, which btnClearKw1_Click does not use.
        btnClearKw1_Click(Nothing, Nothing)

    End Sub

    ''' <summary>
    ''' Copies the selected basic keywords to the clipboard, one per line, each ending in CRLF, in
    ''' selection order.
    ''' </summary>
    Private Sub 复制选中ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 复制选中ToolStripMenuItem.Click
        On Error Resume Next

        Application.DoEvents()

        If lstBasicKw.SelectedItems.Count = 0 Then Exit Sub

        ShowErrorInfo("正在复制，请稍等……", 0, False)

        Dim i As Integer, strKw As String
        For i = 0 To lstBasicKw.SelectedItems.Count - 1
            Application.DoEvents()
            strKw = strKw & lstBasicKw.Items(lstBasicKw.SelectedIndices(i)).SubItems(0).Text & vbCrLf
        Next

        Clipboard.Clear()
        Clipboard.SetText(strKw)
        frmShowErrorInfo.Close()
        MsgBox("选中的关键词已经复制到剪切板中！", vbInformation + vbOKOnly, "复制成功")

    End Sub

    Private Sub 复制所有ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 复制所有ToolStripMenuItem.Click
        On Error Resume Next

        ' Calls btnCopyKw1_Click, which asks for a file and writes the whole basic list to it.
        btnCopyKw1_Click(Nothing, Nothing)

    End Sub

    Private Sub 数量统计ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 数量统计ToolStripMenuItem.Click
        On Error Resume Next

        MsgBox("共有" & lstBasicKw.Items.Count & "个基础词！", vbInformation + vbOKOnly, "基础词计数")

    End Sub

    Private Sub lstBasicKw_AfterLabelEdit(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LabelEditEventArgs) Handles lstBasicKw.AfterLabelEdit
        ' The event comes before the ListView takes the new label, so it is set here before saving.
        If e.Label IsNot Nothing Then lstBasicKw.Items(e.Item).Text = e.Label

        ' Saves after every edit. A cancelled edit (Label Nothing) rewrites the file with the list
        ' unchanged.
        ListViewToTxt(Environment.CurrentDirectory & "\BasicKeyWord.txt", lstBasicKw, 1)

    End Sub

    ''' <summary>
    ''' Sorts only while no batch runs. Each click advances a Static counter through 1, 2, 3:
    ''' ascending, descending, then file order restored by clearing the list and reloading
    ''' BasicKeyWord.txt.
    ''' </summary>
    Private Sub lstBasicKw_ColumnClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ColumnClickEventArgs) Handles lstBasicKw.ColumnClick
        On Error Resume Next

        Application.DoEvents()

        If boolStop = False Then Exit Sub

        Static sub1 As Byte

        sub1 += 1

        ' After 3 the counter goes back to 1, so the fourth click sorts ascending again.
        If sub1 > 3 Then sub1 = 1

        Select Case lstBasicKw.Columns(e.Column).Text
            Case "基础词" '对 string 列排序

                Select Case sub1

                    Case 1 '升序

                        lstBasicKw.ListViewItemSorter = New ListViewItemComparerByString(e.Column)
                    Case 2 '降序

                        lstBasicKw.ListViewItemSorter = New ListViewItemComparerByStringDao(e.Column)
                    Case 3 '恢复默认

                        lstBasicKw.ListViewItemSorter = Nothing

                        ' Reloading from the file restores file order but drops any rows that were
                        ' added and not yet saved.
                        lstBasicKw.Items.Clear()
                        TxtToListView(Environment.CurrentDirectory & "\BasicKeyWord.txt", lstBasicKw, 1)

                End Select

        End Select

    End Sub

    ''' <summary>
    ''' Writes lstBasicKw to a file the user picks, with the same third argument as the
    ''' BasicKeyWord.txt save; cancelling the dialog does nothing.
    ''' </summary>
    Private Sub btnCopyKw1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCopyKw1.Click
        On Error Resume Next

        Application.DoEvents()

        dlgSaveFile.Filter = "txt 文件 (*.txt)|*.txt"
        dlgSaveFile.FilterIndex = 2
        dlgSaveFile.RestoreDirectory = True
        dlgSaveFile.Title = "导出基础词到txt文件中"

        If dlgSaveFile.ShowDialog() = Windows.Forms.DialogResult.OK Then
            Dim txtPath As String = dlgSaveFile.FileName

            ShowErrorInfo("正在导出，请稍等……", 0, False)

            ListViewToTxt(txtPath, lstBasicKw, 1)
            frmShowErrorInfo.Close()

            MsgBox("所有基础词已经导出到文件 " & txtPath & " 中！", vbInformation + vbOKOnly, "导出成功")
        End If

    End Sub

    ''' <summary>
    ''' Copies only the first column of every related-word row to the clipboard, one word per line,
    ''' and returns early if the list is empty.
    ''' </summary>
    Private Sub btnCopyKw2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        On Error Resume Next

        Application.DoEvents()

        If lstSimilarKw.Items.Count = 0 Then Exit Sub

        ShowErrorInfo("正在复制，请稍等……", 0, False)

        Dim i As Integer, strKw As String
        For i = 0 To lstSimilarKw.Items.Count - 1
            Application.DoEvents()
            strKw = strKw & lstSimilarKw.Items(i).SubItems(0).Text & vbCrLf
        Next

        Clipboard.Clear()
        Clipboard.SetText(strKw)
        frmShowErrorInfo.Close()
        MsgBox("所有相关词已经复制到剪切板中！", vbInformation + vbOKOnly, "复制成功")

    End Sub

    ''' <summary>
    ''' Same backward deletion as for the basic list, followed by saving SimilarKeyWord.txt.
    ''' </summary>
    Private Sub 删除选中ToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 删除选中ToolStripMenuItem1.Click
        On Error Resume Next

        Application.DoEvents()

        If lstSimilarKw.SelectedItems.Count = 0 Then Exit Sub

        If MsgBox("您确定删除选中的关键词？（注意：不可恢复）", vbYesNo + vbQuestion, "删除选中关键词") = vbNo Then Exit Sub

        Dim i As Long

        For i = lstSimilarKw.SelectedItems.Count - 1 To 0 Step -1
            Application.DoEvents()

            lstSimilarKw.Items.RemoveAt(lstSimilarKw.SelectedIndices(i))
        Next

        ListViewToTxt(Environment.CurrentDirectory & "\SimilarKeyWord.txt", lstSimilarKw, 3)

    End Sub

    Private Sub 清空列表ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 清空列表ToolStripMenuItem.Click
        On Error Resume Next

        btnClearKw2_Click(Nothing, Nothing)

    End Sub

    Private Sub 复制所有ToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 复制所有ToolStripMenuItem1.Click
        On Error Resume Next

        btnCopyKw2_Click(Nothing, Nothing)

    End Sub

    ''' <summary>
    ''' Copies the selected related-word rows to the clipboard.
    ''' </summary>
    Private Sub 复制选中ToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 复制选中ToolStripMenuItem1.Click
        On Error Resume Next

        Application.DoEvents()

        If lstSimilarKw.SelectedItems.Count = 0 Then Exit Sub

        ShowErrorInfo("正在复制，请稍等……", 0, False)

        Dim i As Integer, strKw As String
        For i = 0 To lstSimilarKw.SelectedItems.Count - 1
            Application.DoEvents()
            ' Each row becomes the word, a tab, the two percentage texts separated by a tab, and
            ' CRLF, so the text pastes as three columns.
            strKw = strKw & lstSimilarKw.Items(lstSimilarKw.SelectedIndices(i)).SubItems(0).Text & vbTab _
                & lstSimilarKw.Items(lstSimilarKw.SelectedIndices(i)).SubItems(1).Text & vbTab _
                & lstSimilarKw.Items(lstSimilarKw.SelectedIndices(i)).SubItems(2).Text & vbCrLf
        Next

        Clipboard.Clear()
        Clipboard.SetText(strKw)
        frmShowErrorInfo.Close()
        MsgBox("选中的关键词已经复制到剪切板中！", vbInformation + vbOKOnly, "复制成功")

    End Sub

    Private Sub 数量统计ToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 数量统计ToolStripMenuItem1.Click
        On Error Resume Next

        MsgBox("共有" & lstSimilarKw.Items.Count & "个相关词！", vbInformation + vbOKOnly, "相关词计数")

    End Sub

    Private Sub btnDelRepeat_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        On Error Resume Next

        If lstSimilarKw.Items.Count < 2 Then Exit Sub

        ShowErrorInfo("正在去除重复项，请稍等……", 0, False)
        Dim delNum As Integer = ClearListViewRepeat(lstSimilarKw)
        frmShowErrorInfo.Close()
        MsgBox("已经成功删除重复的关键词，共删除了" & delNum & "个重复词", vbInformation + vbOKOnly, "去重成功")
        ListViewToTxt(Environment.CurrentDirectory & "\SimilarKeyWord.txt", lstSimilarKw, 3)

    End Sub

    ''' <summary>
    ''' Needs at least two rows. ClearListViewRepeat returns the number of rows removed, which is
    ''' reported, and the basic list is then saved.
    ''' </summary>
    Private Sub 删除重复关键词ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 删除重复关键词ToolStripMenuItem.Click
        On Error Resume Next

        If lstBasicKw.Items.Count < 2 Then Exit Sub

        ShowErrorInfo("正在去除重复的关键词，请稍等……", 0, False)
        Dim delNum As Integer = ClearListViewRepeat(lstBasicKw)
        frmShowErrorInfo.Close()
        MsgBox("已经成功删除重复的关键词，共删除了" & delNum & "个重复词", vbInformation + vbOKOnly, "去重成功")
        ListViewToTxt(Environment.CurrentDirectory & "\BasicKeyWord.txt", lstBasicKw, 1)

    End Sub

    Private Sub lstSimilarKw_AfterLabelEdit(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LabelEditEventArgs)

        ListViewToTxt(Environment.CurrentDirectory & "\similarKeyWord.txt", lstSimilarKw, 3)

    End Sub

    Private Sub lstSimilarKw_ColumnClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ColumnClickEventArgs)
        On Error Resume Next

        Application.DoEvents()

        If boolStop = False Then Exit Sub

        Static sub2 As Byte

        sub2 += 1

        If sub2 > 3 Then sub2 = 1

        Select Case lstSimilarKw.Columns(e.Column).Text
            Case "相关词" '对 string 列排序

                Select Case sub2

                    Case 1 '升序

                        lstSimilarKw.ListViewItemSorter = New ListViewItemComparerByString(e.Column)
                    Case 2 '降序

                        lstSimilarKw.ListViewItemSorter = New ListViewItemComparerByStringDao(e.Column)
                    Case 3 '恢复默认

                        lstSimilarKw.ListViewItemSorter = Nothing

                        lstSimilarKw.Items.Clear()
                        TxtToListView(Environment.CurrentDirectory & "\SimilarKeyWord.txt", lstSimilarKw, 3)

                End Select

        End Select

    End Sub

    Private Sub 基础词导入ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 基础词导入ToolStripMenuItem.Click
        On Error Resume Next

        btnAddKw_Click(Nothing, Nothing)

    End Sub

    ''' <summary>
    ''' Runs the batch on the UI thread, one basic keyword per pass, and polls the flags before each
    ''' keyword. Static intThisNum keeps the next index across calls: a pause returns with it
    ''' unchanged, while a stop or a finished run resets it to 0. Example: with 5 keywords and a
    ''' pause noticed before index 3, intThisNum is 3, and resuming processes 3 and 4.
    ''' </summary>
    Private Sub btnStart_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnStart.Click
        On Error Resume Next

        Static intThisNum As Integer

        Application.DoEvents()

        ' Without a user ID it opens the login page instead; wbwMain_DocumentCompleted_1 later
        ' passes the account name to LoingChk.
        If VipUserID = "" Then
            ShowErrorInfo("您还未通过软件授权，请先登录搜狗竞价帐户进行登录验证……", 0, False)

            登录搜狗帐户ToolStripMenuItem_Click(Nothing, Nothing)
            Exit Sub
        End If

        If lstBasicKw.Items.Count = 0 Then
            ShowErrorInfo("请先添加基础词！", 3, False)
            Exit Sub
        End If

        ShowErrorInfo("正在批量获取SEO相关热门词，视网速情况，所需时间也不同，请耐心等待……" & vbCrLf & vbCrLf & _
                      "获取过程中，可点击【暂 停】或【结束获取】按钮进行暂停或中止获取……", 0, False)

        lstBasicKw.Focus()
        ' Single selection makes setting Selected in the loop move the highlight instead of adding
        ' to it; only a run that finishes turns multi-select back on.
        lstBasicKw.MultiSelect = False

        ' boolStop is True when the previous run was stopped or finished, so counting starts again
        ' at 0. After a pause boolStop is False and the index is kept.
        If boolStop Then intThisNum = 0
        boolPause = False
        boolStop = False
        boolRunning = True

        btnStart.Enabled = False
        btnPause.Enabled = True
        btnStop.Enabled = True

        Dim i As Integer
        ' The upper bound is read once when the loop starts. intThisNum advances in step with i,
        ' so a later pause leaves it at the next unprocessed keyword.
        For i = intThisNum To lstBasicKw.Items.Count - 1
            Application.DoEvents()

            ' A stop wins over a pause that has not yet taken effect.
            If boolPause And Not boolStop Then
                boolRunning = False
                ShowErrorInfo("已成功暂停获取，您可以点击【继续】按钮，继续未完成的获取任务……", 0, False)

                Exit Sub
            ElseIf boolStop Then
                boolPause = True
                boolRunning = False
                intThisNum = 0
                btnStart.Enabled = True
                ShowErrorInfo("已成功结束本次获取任务……", 0, False)

                Exit Sub
            End If

            lstBasicKw.Items(i).Selected = True
            lstBasicKw.Items(i).EnsureVisible()

            ' Returns only when this keyword's result pages have been read. Pause and stop clicks
            ' made meanwhile take effect at the next check.
            GetSimilarKw(lstBasicKw.Items(i).SubItems(0).Text)
            intThisNum += 1

            ' Saving after each keyword keeps SimilarKeyWord.txt current if the run is interrupted
            ' or the program is closed.
            ListViewToTxt(Environment.CurrentDirectory & "\SimilarKeyWord.txt", lstSimilarKw, 3)
        Next

        ShowErrorInfo("本次批量获取SEO相关热门词已完成……", 0, False)

        ' A completed run resets everything to the idle state that frmMain_Load sets up.
        lstBasicKw.MultiSelect = True
        intThisNum = 0
        boolPause = True
        boolStop = True
        boolRunning = False

        btnStart.Enabled = True
        btnPause.Enabled = False
        btnStop.Enabled = False

    End Sub

    ''' <summary>
    ''' Drives the recommendation page in wbwMain. It makes sure the page is loaded, clicks the tab,
    ''' submits the keyword, then scrapes the result table page by page until the next-page link is
    ''' disabled. Each wait loop pumps messages and retries or gives up once Timer1 has moved more
    ''' than 3000 past lngStartTime. Under On Error Resume Next, a missing element makes the
    ''' affected line do nothing instead of throwing.
    ''' </summary>
    Private Sub GetSimilarKw(ByVal strKw As String)
        On Error Resume Next

' First stage: stop any load, navigate only if the browser is elsewhere, then wait for Complete.
' On timeout it jumps back and tries again, with no retry limit.
getp1:
        Do While True
            Application.DoEvents()

            wbwMain.Stop()

            If wbwMain.Url.ToString <> "http://xuri.p4p.sogou.com/wordrecom/init.action?tool_nav=3&http_request_head_menu_param=2,3" Then
                wbwMain.Navigate("http://xuri.p4p.sogou.com/wordrecom/init.action?tool_nav=3&http_request_head_menu_param=2,3")
            End If

            Pause(500)

            lngStartTime = Timer1()
            Do While Not (wbwMain.ReadyState = WebBrowserReadyState.Complete)
                Application.DoEvents()

                If Timer1() - lngStartTime > 3000 Then
                    GoTo getp1
                End If
            Loop

            Exit Do
        Loop

        ' Clicks element re-tab20 before the input fields below are used.
        wbwMain.Document.GetElementById("re-tab20").InvokeMember("click")
        Pause(500)

' Second stage: enter the keyword and click the get button, then wait until the page is Complete
' and the loading placeholder cell has gone. On timeout it stops the browser and resubmits.
getp2:
        Do While True
            wbwMain.Document.GetElementById("addKeySearchInput0").InnerText = strKw.Trim
            wbwMain.Document.GetElementById("addKeyGetKey0").InvokeMember("click")
            Pause(1000)

            lngStartTime = Timer1()
            Do While Not (wbwMain.ReadyState = WebBrowserReadyState.Complete And InStr(wbwMain.Document.Body.InnerHtml, "<TD>数据读取中…</TD>") = 0)
                Application.DoEvents()

                If Timer1() - lngStartTime > 3000 Then
                    wbwMain.Stop()
                    GoTo getp2
                End If
            Loop

            Exit Do
        Loop

        Do While True
            Application.DoEvents()

            ' Third stage: read the HTML of the current result page's table.
            Dim strKwTable As String = wbwMain.Document.GetElementById("addKeySearchKeyTable_keyByKey0").InnerHtml

            ' Builds three parallel arrays, each made by joining FindStrMulti matches with CRLF
            ' and splitting them. The keywords come from keyword="…" attributes, and the two
            ' percentages come from the width after the j2 and j22 images, up to %. Index i of
            ' each array is taken as one row.
            Dim SimilarKw() As String = Split(FindStrMulti(strKwTable, "keyword=""", """", vbCrLf), vbCrLf)
            Dim Ranks() As String = Split(FindStrMulti(strKwTable, "/j2.jpg"" width=", "%", vbCrLf), vbCrLf)
            Dim Ranks2() As String = Split(FindStrMulti(strKwTable, "/j22.jpg"" width=", "%", vbCrLf), vbCrLf)
            Dim i As Integer
            For i = 0 To UBound(SimilarKw)
                Application.DoEvents()
                ' A table with no related words splits into one empty keyword.
                If SimilarKw(i) = "" Then Continue For

                ' Quotes are removed from all three values before they are added as the row text
                ' and two subitems.
                lstSimilarKw.Items.Add(Replace(SimilarKw(i), """", ""))
                lstSimilarKw.Items(lstSimilarKw.Items.Count - 1).SubItems.Add(Replace(Ranks(i), """", ""))
                lstSimilarKw.Items(lstSimilarKw.Items.Count - 1).SubItems.Add(Replace(Ranks2(i), """", ""))
                If lstSimilarKw.Items.Count <> 0 Then lstSimilarKw.Items(lstSimilarKw.Items.Count - 1).EnsureVisible()
            Next

            ' A disabled next-page link marks the last page and ends this keyword. Otherwise
            ' hrefclickTxt clicks the link found by its text, and the loop reads the next page.
            If InStr(wbwMain.Document.Body.InnerHtml, "disabled>下一页") > 0 Then
                Exit Sub
            End If
            hrefclickTxt(wbwMain, "下一页", 75)
            Pause(500)

            ' This wait after paging times out like the two above; on timeout the keyword ends
            ' with the rows read so far, so the batch goes on.
            lngStartTime = Timer1()
            Do While Not (wbwMain.ReadyState = WebBrowserReadyState.Complete And InStr(wbwMain.Document.Body.InnerHtml, "<TD>数据读取中…</TD>") = 0)
                Application.DoEvents()

                If Timer1() - lngStartTime > 3000 Then
                    wbwMain.Stop()
                    Exit Sub
                End If
            Loop
        Loop

    End Sub

    Private Sub wbwGetSimilarKw_DocumentCompleted(ByVal sender As Object, ByVal e As System.Windows.Forms.WebBrowserDocumentCompletedEventArgs)
        On Error Resume Next

        AddHandler CType(sender, WebBrowser).Document.Window.Error, AddressOf Window_Error

    End Sub

    Private Sub btnPause_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPause.Click
        On Error Resume Next

        ' Resuming re-enters btnStart_Click, which picks up at its Static intThisNum; a loop that
        ' has not yet reached the pause just goes on. Pausing only sets the flag, and the running
        ' loop exits after the current keyword.
        If boolPause Then
            ' Resuming clears the flag and, if the loop has already returned, restarts it.
            boolPause = False
            btnPause.Text = "暂 停"

            If Not boolRunning Then btnStart_Click(Nothing, Nothing)
        Else
            ' Pausing only sets the flag, so the current keyword is finished first.
            boolPause = True
            btnPause.Text = "继 续"

            ShowErrorInfo("准备暂停，请稍等……" & vbCrLf & vbCrLf & "温馨提醒：正在等待当前基础词获取任务的结束，方可成功暂停！", 0, False)

        End If

    End Sub

    Private Sub btnStop_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnStop.Click
        On Error Resume Next

        If MsgBox("确定结束本次相关词获取？（您也可以点【暂 停】按钮，等会儿可以继续获取）", vbYesNo + vbQuestion, "结束获取") = vbYes Then
            ShowErrorInfo("准备暂停，请稍等……" & vbCrLf & vbCrLf & "温馨提醒：正在等待当前基础词获取任务的结束，方可成功停止！", 0, False)

            ' A running loop enables btnStart itself once it has noticed the stop.
            btnStart.Enabled = Not boolRunning
            btnPause.Enabled = False
            btnStop.Enabled = False

            ' Only the flag is set here. The running loop notices it before the next keyword, resets
            ' intThisNum and returns; a run stopped while paused starts from 0 when next started.
            boolStop = True
            btnPause.Text = "暂 停"
        End If

    End Sub

    ''' <summary>
    ''' Fetches related words for the focused basic keyword, outside the batch flags; the rows are
    ''' appended but not saved here.
    ''' </summary>
    Private Sub 获取当前ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 获取当前ToolStripMenuItem.Click
        On Error Resume Next

        Application.DoEvents()

        If VipUserID = "" Then
            ShowErrorInfo("您还未通过软件授权，请先登录搜狗竞价帐户进行登录验证……", 0, False)

            登录搜狗帐户ToolStripMenuItem_Click(Nothing, Nothing)
            Exit Sub
        End If

        If lstBasicKw.Items.Count = 0 Then
            ShowErrorInfo("请先添加基础词！", 3, False)
            Exit Sub
        End If

        ShowErrorInfo("正在获取关键词 " & lstBasicKw.FocusedItem.SubItems(0).Text & " 的相关热门词，请稍等……", 0, False)

        GetSimilarKw(lstBasicKw.FocusedItem.SubItems(0).Text)

        ShowErrorInfo("获取相关热门词完成……", 0, False)

    End Sub

    ''' <summary>
    ''' Fetches related words for the focused related word and appends them to the same list;
    ''' nothing is saved here.
    ''' </summary>
    Private Sub 获取当前词的相关词ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 获取当前词的相关词ToolStripMenuItem.Click
        On Error Resume Next

        Application.DoEvents()

        If VipUserID = "" Then
            ShowErrorInfo("您还未通过软件授权，请先登录搜狗竞价帐户进行登录验证……", 0, False)

            登录搜狗帐户ToolStripMenuItem_Click(Nothing, Nothing)
            Exit Sub
        End If

        If lstSimilarKw.Items.Count = 0 Then
            ShowErrorInfo("请先添加基础词！", 3, False)
            Exit Sub
        End If

        ShowErrorInfo("正在获取关键词 " & lstSimilarKw.FocusedItem.SubItems(0).Text & " 的相关热门词，请稍等……", 0, False)

        GetSimilarKw(lstSimilarKw.FocusedItem.SubItems(0).Text)

        ShowErrorInfo("获取相关热门词完成……", 0, False)

    End Sub

    ''' <summary>
    ''' Removes duplicate related words once there are at least two rows, reports the count and
    ''' saves SimilarKeyWord.txt.
    ''' </summary>
    Private Sub btnDelRepeat_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelRepeat.Click
        On Error Resume Next

        If lstSimilarKw.Items.Count < 2 Then Exit Sub

        ShowErrorInfo("正在去除重复项，请稍等……", 0, False)
        Dim delNum As Integer = ClearListViewRepeat(lstSimilarKw)
        frmShowErrorInfo.Close()
        MsgBox("已经成功删除重复的关键词，共删除了" & delNum & "个重复词", vbInformation + vbOKOnly, "去重成功")
        ListViewToTxt(Environment.CurrentDirectory & "\SimilarKeyWord.txt", lstSimilarKw, 3)

    End Sub

    ''' <summary>
    ''' Like the basic-list handler, it copies the new label in before saving, because the ListView
    ''' has not applied it yet.
    ''' </summary>
    Private Sub lstSimilarKw_AfterLabelEdit1(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LabelEditEventArgs) Handles lstSimilarKw.AfterLabelEdit
        If e.Label IsNot Nothing Then lstSimilarKw.Items(e.Item).Text = e.Label

        ListViewToTxt(Environment.CurrentDirectory & "\SimilarKeyWord.txt", lstSimilarKw, 3)

    End Sub

    ''' <summary>
    ''' Sorts only while no batch runs. One Static counter, shared by all columns, alternates
    ''' ascending and descending, and file order is not restored here. The word column uses the
    ''' string comparers and the two percentage columns use the ByInt comparers.
    ''' </summary>
    Private Sub lstSimilarKw_ColumnClick1(ByVal sender As Object, ByVal e As System.Windows.Forms.ColumnClickEventArgs) Handles lstSimilarKw.ColumnClick
        On Error Resume Next

        Application.DoEvents()

        If boolStop = False Then Exit Sub

        Static sub3 As Byte

        sub3 += 1

        ' Clicks go 1, 2, 1, 2. Because the counter is shared, switching to another column
        ' continues the count, so the first click there may sort descending.
        If sub3 > 2 Then sub3 = 1

        Select Case lstSimilarKw.Columns(e.Column).Text
            Case "相关词" '对 string 列排序

                Select Case sub3

                    Case 1 '升序

                        lstSimilarKw.ListViewItemSorter = New ListViewItemComparerByString(e.Column)
                    Case 2 '降序

                        lstSimilarKw.ListViewItemSorter = New ListViewItemComparerByStringDao(e.Column)
                End Select

            Case Else '对 int 列排序

                Select Case sub3

                    Case 1 '升序

                        lstSimilarKw.ListViewItemSorter = New ListViewItemComparerByInt(e.Column)
                    Case 2 '降序

                        lstSimilarKw.ListViewItemSorter = New ListViewItemComparerByIntDao(e.Column)

                End Select

        End Select

    End Sub

    ''' <summary>
    ''' Exports the related list with third argument 1, whereas btnDaoChu_Click and the
    ''' SimilarKeyWord.txt saves pass 3.
    ''' </summary>
    Private Sub btnCopyKw2_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCopyKw2.Click
        On Error Resume Next

        Application.DoEvents()

        dlgSaveFile.Filter = "txt 文件 (*.txt)|*.txt"
        dlgSaveFile.FilterIndex = 2
        dlgSaveFile.RestoreDirectory = True
        dlgSaveFile.Title = "导出相关词到txt文件中"

        If dlgSaveFile.ShowDialog() = Windows.Forms.DialogResult.OK Then
            Dim txtPath As String = dlgSaveFile.FileName

            ShowErrorInfo("正在导出，请稍等……", 0, False)

            ListViewToTxt(txtPath, lstSimilarKw, 1)
            frmShowErrorInfo.Close()

            MsgBox("所有相关词已经导出到文件 " & txtPath & " 中！", vbInformation + vbOKOnly, "导出成功")
        End If

    End Sub

    ''' <summary>
    ''' Clears the related-word view after confirmation; the empty list is written at the next save
    ''' of SimilarKeyWord.txt.
    ''' </summary>
    Private Sub btnClearKw2_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClearKw2.Click
        On Error Resume Next

        Application.DoEvents()

        If lstSimilarKw.Items.Count = 0 Then Exit Sub

        If MsgBox("您确定要清空相关词列表？（注意：不可恢复）", vbYesNo + vbQuestion, "清空相关词") = vbYes Then
            lstSimilarKw.Items.Clear()
        End If

    End Sub

    ''' <summary>
    ''' Besides hooking script errors, it reads the account name once the account home page loads
    ''' while no user ID is set. The name is taken from the header element: first the text after the
    ''' domain up to the next &lt;, then the part between &gt; and " |".
    ''' </summary>
    Private Sub wbwMain_DocumentCompleted_1(ByVal sender As Object, ByVal e As System.Windows.Forms.WebBrowserDocumentCompletedEventArgs) Handles wbwMain.DocumentCompleted
        On Error Resume Next

        AddHandler CType(sender, WebBrowser).Document.Window.Error, AddressOf Window_Error

        ' ToolURL.Text has just been set to the loaded URL by wbwMain_Navigated, which runs before
        ' this event.
        If ToolURL.Text = "http://xuri.p4p.sogou.com/index/init.action?http_request_head_menu_param=0" And VipUserID = "" Then
            Dim strName As String = Trim(FindStrMulti(wbwMain.Document.GetElementById("header").InnerHtml, "sogou.com", "<", ""))
            strName = Trim(FindStrMulti(strName, ">", " |", ""))

            LoingChk(strName)
        End If

    End Sub

    ''' <summary>
    ''' Opens the login site in wbwMain; the account check happens in wbwMain_DocumentCompleted_1
    ''' once the home page loads.
    ''' </summary>
    Private Sub 登录搜狗帐户ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 登录搜狗帐户ToolStripMenuItem.Click

        wbwMain.Navigate("http://p4p.sogou.com")

    End Sub

    Private Sub ToolBack_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolBack.Click

        wbwMain.GoBack()

    End Sub

    Private Sub ToolForward_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolForward.Click

        wbwMain.GoForward()

    End Sub

    Private Sub ToolRefresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolRefresh.Click

        wbwMain.Refresh()

    End Sub

    Private Sub ToolStop_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStop.Click

        wbwMain.Stop()

    End Sub

    Private Sub ToolURL_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ToolURL.KeyDown
        On Error Resume Next

        ' Enter navigates only while no batch is using wbwMain (both flags True) and not while the
        ' address list is being rewritten.
        If (e.KeyCode = Keys.Enter) And boolPause And boolStop Then
            If mbDontNavigateNow Then Exit Sub
            wbwMain.Navigate(ToolURL.Text)

        End If
    End Sub

    ''' <summary>
    ''' Keeps the address list free of duplicates, with the latest URL last and selected. An equal
    ''' entry is removed before the new one is added. Example: with A, B, C listed, navigating to A
    ''' leaves B, C, A.
    ''' </summary>
    Private Sub wbwMain_Navigated(ByVal sender As System.Object, ByVal e As System.Windows.Forms.WebBrowserNavigatedEventArgs) Handles wbwMain.Navigated
        On Error Resume Next

        Dim i As Integer
        Dim found As Boolean

        For i = 0 To ToolURL.Items.Count - 1
            Application.DoEvents()

            ' Entries are stored as Uri objects and compared with Uri equality.
            If CType(ToolURL.Items(i), Uri) = wbwMain.Url Then
                found = True
                Exit For
            End If
        Next

        mbDontNavigateNow = True

        If found Then
            ' i is used only when found is True; without a match the loop ends with i equal to
            ' Items.Count.
            ToolURL.Items.RemoveAt(i)
        End If
        ToolURL.Items.Add(wbwMain.Url)
        ToolURL.SelectedIndex = ToolURL.Items.Count - 1

        mbDontNavigateNow = False

    End Sub

    Private Sub wbwMain_NewWindow(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles wbwMain.NewWindow
        ' Only while boolNewOpen is True, which nothing in this class sets after frmMain_Load;
        ' otherwise the event is left uncancelled.
        If boolNewOpen Then
            e.Cancel = True
            wbwSeo.Navigate(wbwMain.Document.ActiveElement.GetAttribute("href"))
        End If
    End Sub

    Private Sub wbwSeo_DocumentCompleted_1(ByVal sender As Object, ByVal e As System.Windows.Forms.WebBrowserDocumentCompletedEventArgs) Handles wbwSeo.DocumentCompleted

        On Error Resume Next

        AddHandler CType(sender, WebBrowser).Document.Window.Error, AddressOf Window_Error

    End Sub

    Private Sub btnDaoChu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDaoChu.Click
        On Error Resume Next

        Application.DoEvents()

        dlgSaveFile.Filter = "txt 文件 (*.txt)|*.txt"
        dlgSaveFile.FilterIndex = 2
        dlgSaveFile.RestoreDirectory = True
        dlgSaveFile.Title = "导出相关词到txt文件中"

        If dlgSaveFile.ShowDialog() = Windows.Forms.DialogResult.OK Then
            Dim txtPath As String = dlgSaveFile.FileName

            ShowErrorInfo("正在导出，请稍等……", 0, False)

            ' Uses third argument 3, the same as the SimilarKeyWord.txt saves, so all three
            ' columns go to the chosen file.
            ListViewToTxt(txtPath, lstSimilarKw, 3)
            frmShowErrorInfo.Close()

            MsgBox("所有相关词已经导出到文件 " & txtPath & " 中！", vbInformation + vbOKOnly, "导出成功")
        End If

    End Sub

End Class
