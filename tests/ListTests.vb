Imports System.Reflection

' The list, menu and window jobs, through frmMain's own handlers as a user triggers them.
<Collection("ui")>
Public Class ListTests
    ''' <summary>
    ''' Read in the system default encoding, which must match the encoding the files were written in
    ''' for the Chinese text to compare equal.
    ''' </summary>
    Private Shared Function Saved(name As String) As String()
        Return File.ReadAllLines(Path.Combine(Work, name), Text.Encoding.Default)
    End Function

    ''' <summary>
    ''' Calls a protected ListView method, such as OnColumnClick, by name through reflection, so the
    ''' form's own handlers run as for a real event. A misspelled name makes GetMethod return
    ''' Nothing, and the Invoke then throws.
    ''' </summary>
    Private Shared Sub Raise(lst As ListView, method As String, args As EventArgs)
        GetType(ListView).GetMethod(method, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(lst, {args})
    End Sub

    Private Shared Sub SelectRows(lst As ListView, ParamArray indexes As Integer())
        ' With MultiSelect on, each row selected keeps the earlier selections. The indexes must
        ' exist in the list.
        lst.MultiSelect = True
        For Each i As Integer In indexes
            lst.Items(i).Selected = True
        Next
    End Sub

    <Fact>
    Public Sub Basic_list_count_dedupe_copy_delete_and_clear()
        Run(Sub()
                ' Yes accepts any prompt, and clearing Messages makes Last refer only to this
                ' test.
                Answer = DialogResult.Yes
                Messages.Clear()
                Fill(Basic, "甲", "乙", "甲", "丙")
                Main.数量统计ToolStripMenuItem.PerformClick()
                ' The count includes the duplicate, so it is 4.
                Assert.Contains("共有4个基础词", Messages.Last())
                ' Removing duplicates keeps the first 甲 and the original order, and it rewrites
                ' the file.
                Main.删除重复关键词ToolStripMenuItem.PerformClick()
                Assert.Contains("共删除了1个", Messages.Last())
                Assert.Equal({"甲", "乙", "丙"}, Rows(Basic))
                Assert.Equal({"甲", "乙", "丙"}, Saved("BasicKeyWord.txt"))
                SelectRows(Basic, 0, 2)
                Main.复制选中ToolStripMenuItem.PerformClick()
                ' Each selected row is copied with a CRLF after it, the last one too.
                Assert.Equal("甲" & vbCrLf & "丙" & vbCrLf, Clipboard.GetText())
                Main.删除选中ToolStripMenuItem.PerformClick()
                Assert.Equal({"乙"}, Rows(Basic))
                Assert.Equal({"乙"}, Saved("BasicKeyWord.txt"))
                ' With No the clear button leaves the list as it is; with Yes it empties it.
                Answer = DialogResult.No
                Main.btnClearKw1.PerformClick()
                Assert.Equal({"乙"}, Rows(Basic))
                Answer = DialogResult.Yes
                Main.btnClearKw1.PerformClick()
                Assert.Empty(Basic.Items)
                Fill(Basic, "丁")
                Main.删除所有ToolStripMenuItem.PerformClick()
                Assert.Empty(Basic.Items)
            End Sub)
    End Sub

    <Fact>
    Public Sub Exports_write_the_chosen_file()
        Run(Sub()
                Fill(Basic, "甲", "乙")
                Fill(Similar, "玫瑰" & vbTab & "40" & vbTab & "7", "百合" & vbTab & "3" & vbTab & "90")
                ' SavePath set before each export picks its file, so each export writes a file of
                ' its own.
                SavePath = Path.Combine(Work, "basic-button.txt")
                Main.btnCopyKw1.PerformClick()
                SavePath = Path.Combine(Work, "basic-menu.txt")
                Main.复制所有ToolStripMenuItem.PerformClick()
                SavePath = Path.Combine(Work, "similar-words.txt")
                Main.btnCopyKw2.PerformClick()
                SavePath = Path.Combine(Work, "similar-all.txt")
                Main.btnDaoChu.PerformClick()
            End Sub)
        Assert.Equal({"甲", "乙"}, Saved("basic-button.txt"))
        Assert.Equal({"甲", "乙"}, Saved("basic-menu.txt"))
        ' The words export writes only the first column. btnDaoChu writes whole rows with their
        ' tab fields.
        Assert.Equal({"玫瑰", "百合"}, Saved("similar-words.txt"))
        Assert.Equal({"玫瑰" & vbTab & "40" & vbTab & "7", "百合" & vbTab & "3" & vbTab & "90"}, Saved("similar-all.txt"))
    End Sub

    <Fact>
    Public Sub Basic_column_click_cycles_ascending_descending_saved_order()
        Run(Sub()
                Fill(Basic, "b", "a", "c")
                ' SaveLst records the order b, a, c. The third click goes back to that saved order
                ' instead of sorting again.
                Main.SaveLst()
                Raise(Basic, "OnColumnClick", New ColumnClickEventArgs(0))
                Assert.Equal({"a", "b", "c"}, Rows(Basic))
                Raise(Basic, "OnColumnClick", New ColumnClickEventArgs(0))
                Assert.Equal({"c", "b", "a"}, Rows(Basic))
                Raise(Basic, "OnColumnClick", New ColumnClickEventArgs(0))
                Assert.Equal({"b", "a", "c"}, Rows(Basic))
            End Sub)
    End Sub

    <Fact>
    Public Sub Related_column_click_sorts_text_and_numbers_both_ways()
        Run(Sub()
                Fill(Similar, "b" & vbTab & "9" & vbTab & "1", "a" & vbTab & "10" & vbTab & "2", "c" & vbTab & "2" & vbTab & "3")
                ' Column 1 sorts as numbers: 2, 9 and 10 give c, b, a, whereas text order would
                ' put 10 before 2. The second click reverses this. Column 0 then sorts as text,
                ' ascending first and then descending.
                Raise(Similar, "OnColumnClick", New ColumnClickEventArgs(1))
                Assert.Equal({"c", "b", "a"}, Rows(Similar).Select(Function(r) r.Split(vbTab(0))(0)))
                Raise(Similar, "OnColumnClick", New ColumnClickEventArgs(1))
                Assert.Equal({"a", "b", "c"}, Rows(Similar).Select(Function(r) r.Split(vbTab(0))(0)))
                Raise(Similar, "OnColumnClick", New ColumnClickEventArgs(0))
                Assert.Equal({"a", "b", "c"}, Rows(Similar).Select(Function(r) r.Split(vbTab(0))(0)))
                Raise(Similar, "OnColumnClick", New ColumnClickEventArgs(0))
                Assert.Equal({"c", "b", "a"}, Rows(Similar).Select(Function(r) r.Split(vbTab(0))(0)))
                ' Clearing the sorter lets later tests see rows in the order they were filled.
                Similar.ListViewItemSorter = Nothing
            End Sub)
    End Sub

    <Fact>
    Public Sub Label_edits_are_saved_with_the_new_text()
        Run(Sub()
                Fill(Basic, "甲", "乙")
                ' The file must hold the new label 丙, so the save takes the edit's text and not
                ' the item's text before the edit.
                Raise(Basic, "OnAfterLabelEdit", New LabelEditEventArgs(1, "丙"))
                Assert.Equal({"甲", "丙"}, Saved("BasicKeyWord.txt"))
                Fill(Similar, "玫瑰" & vbTab & "1" & vbTab & "2")
                ' In the related list only the word is replaced; the two figures stay.
                Raise(Similar, "OnAfterLabelEdit", New LabelEditEventArgs(0, "百合"))
                Assert.Equal({"百合" & vbTab & "1" & vbTab & "2"}, Saved("SimilarKeyWord.txt"))
            End Sub)
    End Sub

    <Fact>
    Public Sub Related_list_dedupe_copy_delete_count_and_clear()
        Run(Sub()
                Answer = DialogResult.Yes
                Messages.Clear()
                Fill(Similar, "玫瑰" & vbTab & "1" & vbTab & "2", "百合" & vbTab & "3" & vbTab & "4", "玫瑰" & vbTab & "5" & vbTab & "6")
                ' Duplicates are judged by the word alone, so the second 玫瑰 row with other figures
                ' is removed and the first one is kept.
                Main.btnDelRepeat.PerformClick()
                Assert.Contains("共删除了1个", Messages.Last())
                Assert.Equal({"玫瑰" & vbTab & "1" & vbTab & "2", "百合" & vbTab & "3" & vbTab & "4"}, Saved("SimilarKeyWord.txt"))
                Main.数量统计ToolStripMenuItem1.PerformClick()
                Assert.Contains("共有2个相关词", Messages.Last())
                SelectRows(Similar, 1)
                Main.复制选中ToolStripMenuItem1.PerformClick()
                Assert.Equal("百合" & vbTab & "3" & vbTab & "4" & vbCrLf, Clipboard.GetText())
                Main.复制所有ToolStripMenuItem1.PerformClick()
                ' Copy all copies only the words, each followed by a CRLF, while copy selected
                ' copied the whole row.
                Assert.Equal("玫瑰" & vbCrLf & "百合" & vbCrLf, Clipboard.GetText())
                ' Removes row 1, which is still selected from above, and rewrites the file.
                Main.删除选中ToolStripMenuItem1.PerformClick()
                Assert.Equal({"玫瑰" & vbTab & "1" & vbTab & "2"}, Rows(Similar))
                Assert.Equal({"玫瑰" & vbTab & "1" & vbTab & "2"}, Saved("SimilarKeyWord.txt"))
                Main.btnClearKw2.PerformClick()
                Assert.Empty(Similar.Items)
                Fill(Similar, "丁" & vbTab & "1" & vbTab & "1")
                Main.清空列表ToolStripMenuItem.PerformClick()
                Assert.Empty(Similar.Items)
            End Sub)
    End Sub

    <Fact>
    Public Sub Help_and_about_menus_copy_numbers_and_open_urls()
        Dim opened As String = Path.Combine(Work, "opened.txt")
        Dim bin As String = Path.Combine(Work, "bin")
        Directory.CreateDirectory(bin)
        ' A shell script named xdg-open appends its first argument to opened.txt, and its folder
        ' goes first on PATH. URLs the menus open are recorded instead of starting a browser.
        File.WriteAllText(Path.Combine(bin, "xdg-open"), "#!/bin/sh" & vbLf & "echo ""$1"" >> " & opened & vbLf)
        Process.Start("chmod", "+x " & Path.Combine(bin, "xdg-open")).WaitForExit()
        Environment.SetEnvironmentVariable("PATH", bin & ":" & Environment.GetEnvironmentVariable("PATH"))
        Run(Sub()
                Main.客服QQToolStripMenuItem.PerformClick()
                ' 12345678 is the same QQ value the account tests read from the config table.
                Assert.Equal("12345678", Clipboard.GetText())
                Main.QQ群ToolStripMenuItem.PerformClick()
                Assert.Equal("23456789", Clipboard.GetText())
                Main.视频教程ToolStripMenuItem.PerformClick()
                Main.软件官网ToolStripMenuItem.PerformClick()
            End Sub)
        ' The script runs apart from the click, so the test waits up to 10 for both lines. They
        ' appear in click order.
        WaitFor(Function() File.Exists(opened) AndAlso File.ReadAllLines(opened).Length = 2, 10)
        Assert.Equal({"http://www.softsite.example/video.html", "http://www.softsite.example/"}, File.ReadAllLines(opened))
    End Sub

    <Fact>
    Public Sub Message_window_closes_and_closing_the_main_window_saves_both_lists()
        Run(Sub()
                ' ShowErrorInfo shows the message window, and its close button hides it again.
                ShowErrorInfo("测试", 0, False)
                Dim info As frmShowErrorInfo = My.MyProject.Forms.frmShowErrorInfo
                Assert.True(info.Visible)
                info.btnClose.PerformClick()
                Assert.False(info.Visible)

                Fill(Basic, "关闭前")
                Fill(Similar, "关闭前相关" & vbTab & "1" & vbTab & "2")
                ' The program's own FormClosing handler runs first; the window then stays for the other tests.
                AddHandler Main.FormClosing, AddressOf KeepOpen
                Main.Close()
                RemoveHandler Main.FormClosing, AddressOf KeepOpen
                ' The form's own closing handler has already saved both lists by now, so the files
                ' hold exactly what was filled above.
                Assert.True(Main.Visible)
            End Sub)
        Assert.Equal({"关闭前"}, Saved("BasicKeyWord.txt"))
        Assert.Equal({"关闭前相关" & vbTab & "1" & vbTab & "2"}, Saved("SimilarKeyWord.txt"))
    End Sub

    Private Shared Sub KeepOpen(sender As Object, e As FormClosingEventArgs)
        ' Cancels the close so the main window stays open for the other tests.
        e.Cancel = True
    End Sub
End Class
