''' <summary>
''' Opens the keyword-entry window from both the add button and the import menu. Append trims each
''' line, drops blank ones and adds the rest after the existing keywords, while Replace discards the
''' old ones. Both results must show in the list and in BasicKeyWord.txt, read back in the system
''' default encoding.
''' </summary>
<Collection("ui")>
Public Class AddKwTests
    Private Shared Function Saved() As String()
        Return File.ReadAllLines(Path.Combine(Work, "BasicKeyWord.txt"), Text.Encoding.Default)
    End Function

    <Fact>
    Public Sub Append_and_replace_reach_the_list_and_the_file()
        Run(Sub()
                Fill(Basic, "旧词")
                Main.btnAddKw.PerformClick()
                Dim f As frmAddKw = My.MyProject.Forms.frmAddKw
                Assert.True(f.Visible)
                f.txtKw.Text = "  甲 " & vbCrLf & vbCrLf & "   " & vbCrLf & "乙"
                f.btnAppend.PerformClick()
                Assert.False(f.Visible)
                Assert.Equal({"旧词", "甲", "乙"}, Rows(Basic))
                Assert.Equal({"旧词", "甲", "乙"}, Saved())

                Main.基础词导入ToolStripMenuItem.PerformClick()
                f = My.MyProject.Forms.frmAddKw
                f.txtKw.Text = "丙" & vbCrLf & "丁"
                f.btnReplace.PerformClick()
                Assert.Equal({"丙", "丁"}, Rows(Basic))
                Assert.Equal({"丙", "丁"}, Saved())
            End Sub)
    End Sub
End Class
