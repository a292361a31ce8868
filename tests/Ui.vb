Imports System.Reflection
Imports System.Threading

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

' Every test class is in this collection, so its one fixture is disposed after the last test.
<CollectionDefinition("ui")>
Public Class UiCollection
    Implements ICollectionFixture(Of UiFixture)
End Class

Public Class UiFixture
    Implements IDisposable

    Public Sub Dispose() Implements IDisposable.Dispose
        Ui.Finish()
    End Sub
End Class

' Runs the program's forms on one UI thread for all tests, as the program itself runs them, and
' answers the modal message boxes and the save dialog that the jobs show.
Public Module Ui
    Public ReadOnly Work As String = Path.Combine(Path.GetTempPath(), "part-tests-" & Process.GetCurrentProcess().Id)
    Public Answer As DialogResult = DialogResult.Yes
    Public SavePath As String
    Public ReadOnly Messages As New List(Of String)
    Public StartTitle As String, StartPage As String, StartBasic As String(), StartSimilar As String()
    Private host As Control
    Private uiThread As Thread

    Public ReadOnly Property Main As frmMain
        Get
            Return My.MyProject.Forms.frmMain
        End Get
    End Property

    Public ReadOnly Property Basic As ListView
        Get
            Return CType(Main.Controls.Find("lstBasicKw", True)(0), ListView)
        End Get
    End Property

    Public ReadOnly Property Similar As ListView
        Get
            Return CType(Main.Controls.Find("lstSimilarKw", True)(0), ListView)
        End Get
    End Property

    ' An action waits until no page is half loaded and no message box is open, so that it does not
    ' run inside the program's own event handlers (wbwMain_Navigated pumps messages).
    Public Sub Run(a As Action)
        Start()
        WaitFor(AddressOf Quiet)
        host.Invoke(a)
    End Sub

    Private Function Quiet() As Boolean
        Return Main.wbwMain.ReadyState = WebBrowserReadyState.Complete AndAlso
            Not Application.OpenForms.Cast(Of Form).Any(Function(f) f.Visible AndAlso f.GetType().Name = "MessageBoxForm")
    End Function

    ' Starts the action on the UI thread and returns at once (for a run that the test then pauses or stops).
    Public Sub Post(a As Action)
        Start()
        host.BeginInvoke(a)
    End Sub

    Public Function Run(Of T)(f As Func(Of T)) As T
        Start()
        WaitFor(AddressOf Quiet)
        Return CType(host.Invoke(f), T)
    End Function

    ' Lets the UI thread work until the condition holds.
    Public Sub WaitFor(cond As Func(Of Boolean), Optional seconds As Integer = 30)
        Dim until As Date = Now.AddSeconds(seconds)
        Do Until CBool(host.Invoke(cond))
            If Now > until Then Throw New TimeoutException("condition not met")
            Thread.Sleep(100)
        Loop
    End Sub

    Public Sub WaitLoaded()
        WaitFor(Function() Main.wbwMain.ReadyState = WebBrowserReadyState.Complete)
    End Sub

    Public Function Rows(lst As ListView) As String()
        Return lst.Items.Cast(Of ListViewItem).Select(Function(i) String.Join(vbTab, i.SubItems.Cast(Of ListViewItem.ListViewSubItem).Select(Function(s) s.Text))).ToArray()
    End Function

    Public Sub Fill(lst As ListView, ParamArray lines As String())
        lst.ListViewItemSorter = Nothing
        lst.Items.Clear()
        For Each l As String In lines
            Dim p As String() = l.Split(vbTab(0))
            Dim item = lst.Items.Add(p(0))
            For Each s In p.Skip(1)
                item.SubItems.Add(s)
            Next
        Next
    End Sub

    Public Sub Start()
        If host IsNot Nothing Then Return
        Directory.CreateDirectory(Work)
        File.WriteAllText(Path.Combine(Work, "BasicKeyWord.txt"), "鲜花" & vbCrLf & "绿植" & vbCrLf, Text.Encoding.Default)
        File.WriteAllText(Path.Combine(Work, "SimilarKeyWord.txt"), "鲜花价格" & vbTab & "40" & vbTab & "7" & vbCrLf, Text.Encoding.Default)
        Environment.CurrentDirectory = Work
        Dim ready As New ManualResetEvent(False)
        Dim t As New Thread(
            Sub()
                Dim c As New Control
                c.CreateControl()
                Dim timer As New Windows.Forms.Timer With {.Interval = 100}
                AddHandler timer.Tick, AddressOf AnswerDialogs
                timer.Start()
                Main.Show()
                host = c
                ready.Set()
                Application.Run()
            End Sub)
        t.SetApartmentState(ApartmentState.STA)
        t.IsBackground = True
        t.Start()
        uiThread = t
        ready.WaitOne()
        WaitFor(Function() Not Main.tmrSeoClick.Enabled AndAlso Similar.Items.Count > 0 AndAlso Main.wbwMain.ReadyState = WebBrowserReadyState.Complete)
        Run(Sub()
                StartTitle = Main.Text
                StartPage = Main.wbwMain.DocumentTitle
                StartBasic = Rows(Basic)
                StartSimilar = Rows(Similar)
            End Sub)
    End Sub

    ' Closes the program's window as a user closes it (the lists are saved), then ends the UI thread's
    ' message loop and waits for it: a thread left in Application.Run keeps mono's test process alive.
    ' A loop of the program's that pumps messages (Pause, DoEvents) swallows the quit message, so it
    ' is sent again until the thread has left Application.Run.
    Public Sub Finish()
        If host Is Nothing Then Return
        Run(Sub() Main.Close())
        Do Until uiThread.Join(1000)
            host.BeginInvoke(New MethodInvoker(AddressOf Application.ExitThread))
        Loop
    End Sub

    Private Sub AnswerDialogs(sender As Object, e As EventArgs)
        For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
            If Not f.Visible Then Continue For
            If f.GetType().Name = "MessageBoxForm" Then
                Messages.Add(CStr(f.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(f)))
                f.DialogResult = Answer
            ElseIf f.GetType().Name = "DialogForm" Then
                Dim d As FileDialog = Main.dlgSaveFile
                CType(Field(d, "fileNameComboBox"), ComboBox).Text = SavePath
                CType(Field(d, "openSaveButton"), Button).PerformClick()
            End If
        Next
    End Sub

    Private Function Field(o As Object, name As String) As Object
        Return GetType(FileDialog).GetField(name, BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(o)
    End Function
End Module
