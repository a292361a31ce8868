Imports MySql.Data.MySqlClient

' The start-up update check and the account rules that the sign-in rests on.
<Collection("ui")>
Public Class AccountTests
    Private Shared Sub Sql(cmd As String, ParamArray args As Object())
        Using c As New MySqlConnection("server=db.softsite.example;user id=softuser;password=<DB_PASSWORD>;database=softuser")
            c.Open()
            Dim m As New MySqlCommand(cmd, c)
            For i As Integer = 0 To args.Length - 1
                m.Parameters.AddWithValue("@p" & i, args(i))
            Next
            m.ExecuteNonQuery()
        End Using
    End Sub

    ' The database server's administrator (the tests run as root), to make the server refuse the program.
    Private Shared Sub Root(cmd As String)
        ' Passes the whole statement as one -e argument to the mariadb client. UseShellExecute is
        ' off so the client runs directly and its exit code can be read.
        Dim p As Process = Process.Start(New ProcessStartInfo("mariadb", "-e """ & cmd & """") With {.UseShellExecute = False})
        p.WaitForExit()
        ' A non-zero exit fails the test, so a lock or unlock that did not apply is not silently
        ' passed over.
        Assert.Equal(0, p.ExitCode)
    End Sub

    <Fact>
    Public Sub Update_check_prompts_only_for_a_later_version_date()
        Run(Sub()
                Dim shipped As String = SoftNewVer
                ' Answer is set to No so any update prompt is declined. The Finally puts back the
                ' shipped version string and the Yes answer, so later tests in the ui collection
                ' see the same state.
                Answer = DialogResult.No
                Messages.Clear()
                Try
                    ' The test expects no message for a 09.19 build and exactly one for 10.02, so
                    ' the date the check compares against lies between them.
                    SoftNewVer = "V2012 build 09.19"
                    UpdateYesNot()
                    Assert.Empty(Messages)
                    SoftNewVer = "V2012 build 10.02"
                    UpdateYesNot()
                    Assert.Contains("检查到最新版本V2012 build 10.02", Messages.Single())
                Finally
                    SoftNewVer = shipped
                    Answer = DialogResult.Yes
                End Try
            End Sub)
    End Sub

    <Fact>
    Public Sub Account_status_follows_start_date_and_days()
        ' Today is read through the program so the stored start dates agree with its own clock.
        Dim today As Date = Run(Function() GetNowDate)
        ' These are three 30-day accounts: started today, started 27 days ago (3 days left) and
        ' started 31 days ago (expired a day ago). t-nobody is never inserted.
        Sql("INSERT INTO soft_sogousimilar_User (UserName, StartDate, LimitDays) VALUES ('t-valid', @p0, 30), ('t-soon', @p1, 30), ('t-old', @p2, 30)",
            today, today.AddDays(-27), today.AddDays(-31))
        Try
            Run(Sub()
                    ' The codes this test pins down: GetSnLimitInfo gives 0 for unknown, 1 for
                    ' valid, 3 for near expiry and 2 for expired. ChkUser gives 1 for near expiry
                    ' and 3 for expired.
                    Assert.Equal(CByte(0), GetSnLimitInfo("t-nobody"))
                    Assert.Equal(CByte(0), ChkUser("t-nobody"))
                    Assert.Equal(CByte(1), GetSnLimitInfo("t-valid"))
                    Assert.Equal(CByte(1), ChkUser("t-valid"))
                    Assert.Equal(CByte(3), GetSnLimitInfo("t-soon"))
                    ' 27 of 30 days used leaves 3, so the limit is today plus 3.
                    Assert.Equal(today.AddDays(3), UserDateLimit)
                    Assert.Equal(CByte(1), ChkUser("t-soon"))
                    Assert.Equal(CByte(2), GetSnLimitInfo("t-old"))
                    Assert.Equal(CByte(3), ChkUser("t-old"))
                    Assert.False(LoginYesOrNot("t-old"))
                    Assert.True(LoginYesOrNot("t-valid"))
                End Sub)
        Finally
            ' The t- prefix covers every row these tests insert. The cleanup runs even when an
            ' assert fails.
            Sql("DELETE FROM soft_sogousimilar_User WHERE UserName LIKE 't-%'")
        End Try
    End Sub

    <Fact>
    Public Sub Sql_runs_across_line_breaks_and_keeps_semicolons_in_literals()
        Try
            Run(Sub()
                    Dim dt As Data.DataTable = Nothing
                    Assert.True(OpenMysqlConn())
                    ' The CRLF inside the statement must not split it into two.
                    Assert.True(ExecuteMySqlCMD(MyConn, "SELECT QQ" & vbCrLf & "FROM soft_sogousimilar_config", dt))
                    Assert.Equal("12345678", dt.Rows(0)(0))
                    ' Neither the semicolon inside the quoted name nor the trailing one may split
                    ' the statement; the name is read back intact below.
                    Assert.True(ExecuteMySqlCMD(MyConn, "INSERT INTO soft_sogousimilar_User (UserName, StartDate, LimitDays)" & vbCrLf & "VALUES ('t-a;b', '2026-01-01', 1);"))
                    ExecuteMySqlCMD(MyConn, "SELECT UserName FROM soft_sogousimilar_User WHERE UserName LIKE 't-a%'", dt)
                    Assert.Equal("t-a;b", dt.Rows(0)(0))
                    CloseMySqlConn()
                End Sub)
        Finally
            Sql("DELETE FROM soft_sogousimilar_User WHERE UserName LIKE 't-%'")
        End Try
    End Sub

    <Fact>
    Public Sub Database_error_refuses_sign_in()
        ' The program must have started (LoadConfig) before its account is refused.
        Start()
        ' Locks the program's account for both local host names so every connection it opens is
        ' refused. The Finally unlocks both so later tests can reach the database.
        Root("ALTER USER 'softuser'@'localhost' ACCOUNT LOCK; ALTER USER 'softuser'@'127.0.0.1' ACCOUNT LOCK")
        Try
            Run(Sub()
                    ' With the database refusing, GetSnLimitInfo gives 4, ChkUser gives 2 and
                    ' sign-in fails.
                    Assert.Equal(CByte(4), GetSnLimitInfo("anyone"))
                    Assert.Equal(CByte(2), ChkUser("anyone"))
                    Assert.False(LoginYesOrNot("anyone"))
                End Sub)
        Finally
            Root("ALTER USER 'softuser'@'localhost' ACCOUNT UNLOCK; ALTER USER 'softuser'@'127.0.0.1' ACCOUNT UNLOCK")
        End Try
    End Sub

    <Fact>
    Public Sub Unknown_account_gets_the_trial_for_LimTimeNum_days()
        Run(Sub()
                Dim first As Date = RegStartDate
                Try
                    ' Two days back still signs in and three days back does not, so the trial for
                    ' an unknown account ends between day two and day three.
                    RegStartDate = GetNowDate.AddDays(-2)
                    Assert.True(LoginYesOrNot("t-nobody"))
                    RegStartDate = GetNowDate.AddDays(-3)
                    Assert.False(LoginYesOrNot("t-nobody"))
                Finally
                    RegStartDate = first
                End Try
            End Sub)
    End Sub
End Class
