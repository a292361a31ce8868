Namespace My
    Partial Friend Class MyApplication
        <Global.System.Diagnostics.DebuggerStepThrough()> _
        Public Sub New()
            MyBase.New(Global.Microsoft.VisualBasic.ApplicationServices.AuthenticationMode.Windows)
            Me.IsSingleInstance = False
            Me.EnableVisualStyles = True
            Me.SaveMySettingsOnExit = False
            Me.ShutDownStyle = Global.Microsoft.VisualBasic.ApplicationServices.ShutdownMode.AfterMainFormCloses
        End Sub

        <Global.System.Diagnostics.DebuggerStepThrough()> _
        Protected Overrides Sub OnCreateMainForm()
            Me.MainForm = Global.红阳搜狗竞价相关词批量获取工具.frmMain
            AddHandler Global.System.Windows.Forms.Application.Idle, AddressOf EndAfterMainFormCloses
        End Sub

        ' Mono's DoEvents drops the quit message that closing the main form posts, and a quit posted
        ' after the form is gone is sent to its destroyed window, so when the form closes inside a
        ' handler that pumps messages, the loop is ended here once it is idle again.
        Private Sub EndAfterMainFormCloses(ByVal sender As Object, ByVal e As Global.System.EventArgs)
            If Me.MainForm IsNot Nothing AndAlso Not Me.MainForm.IsDisposed Then Return
            Me.ApplicationContext.MainForm = Nothing
            Global.System.Windows.Forms.Application.ExitThread()
        End Sub
    End Class
End Namespace
