Imports 红阳搜狗竞价相关词批量获取工具.modComm
Imports 红阳搜狗竞价相关词批量获取工具.frmMain
Imports 红阳搜狗竞价相关词批量获取工具.modMysqlCon

''' <summary>
''' Checks a user name against an account table in MySQL and records who is logged in. LoingChk
''' shows a waiting message and asks LoginYesOrNot for a verdict. On success it stores the name,
''' loads a page in frmMain's browser and clicks a tab once loading finishes. LoginYesOrNot reaches
''' ChkUser only through its error handler, and ChkUser maps GetSnLimitInfo's codes onto its own.
''' GetSnLimitInfo sets the shared UserDateLimit, which ChkUser then reads for its reminder text.
''' </summary>
Module modAdmin
    ''' <summary>
    ''' Name of the account that passed the check; emptied when the check fails.
    ''' </summary>
    Public VipUserID As String
    ''' <summary>
    ''' Expiry date set by GetSnLimitInfo, only when a matching account row is found.
    ''' </summary>
    Public UserDateLimit As Date
    Function NowToday()
        NowToday = "1000-00-00"
    End Function
    Public Sub LoingChk(ByVal strUserName As String)
        ' Any failing step below, such as a missing tab element, is skipped instead of stopping
        ' the login.
        On Error Resume Next
        System.Windows.Forms.Application.DoEvents()
        ShowErrorInfo("正在验证登录，请稍等……", 0, False)
        Dim loginResult As Boolean = False
        loginResult = LoginYesOrNot(strUserName)
        If loginResult Then
            VipUserID = strUserName

            frmShowErrorInfo.Close()

            frmMain.wbwMain.Navigate("http://xuri.p4p.sogou.com/wordrecom/init.action?tool_nav=3&http_request_head_menu_param=2,3")
            ' The pause lets navigation begin before polling, and the loop pumps messages until
            ' the page is Complete, so the tab lookup sees the loaded document.
            Pause(500)
            Do While frmMain.wbwMain.ReadyState <> WebBrowserReadyState.Complete
                System.Windows.Forms.Application.DoEvents()
            Loop
            MsgBox("验证登录成功，您可以进行相关操作了！", MsgBoxStyle.Information, title:="验证成功")
            '------20130905自动点击tab-----
            frmMain.wbwMain.Document.GetElementById("re-tab20").InvokeMember("click")
        Else
            VipUserID = ""
        End If
    End Sub
    Public Function LoginYesOrNot(ByVal strUserName As String) As Boolean
        Dim Today As Date
        With frmMain
            ' Runtime errors jump to ErrorTrap; without one, the GoTo below skips the handler and
            ' the result stays False.
            On Error GoTo ErrorTrap
            System.Windows.Forms.Application.DoEvents()

            LoginYesOrNot = False
            Today = NowToday()
            GoTo ErrorTrap1

ErrorTrap:
            ' Only error 13 leads to the account check; any other error returns False.
            If Err.Number = 13 Then 'Type match error
                Dim chkuserresult As Byte
                chkuserresult = ChkUser(Trim(strUserName))
                If chkuserresult = 2 Then
                    ShowErrorInfo("抱歉！连接服务器出错，请重试...", 0, False)
                    Return False
                ElseIf chkuserresult = 0 Then '帐号不存在，按试用版处理
                    ' An unknown account counts as a trial, refused when TimeLimit is "1" and the
                    ' days since RegStartDate exceed LimTimeNum minus one. For example, with
                    ' LimTimeNum 7, day 6 passes (6 > 6 is false) and day 7 is refused.
                    If TimeLimit = "1" And CByte(DateDiff("d", RegStartDate, GetNowDate)) > CByte(LimTimeNum) - 1 Then
                        ShowErrorInfo("您使用的是试用版，被限制试用" & LimTimeNum & "天，试用期已满，不能继续使用本软件！" & vbCrLf & vbCrLf & _
                            "若要注册软件请联系：" & vbCrLf & _
                            "客服QQ：" & QQ & vbCrLf & _
                            "QQ群：" & QQGroup & vbCrLf & _
                            "软件官网：" & SoftUrl & vbCrLf & _
                            "软件下载地址：" & SoftNewDownUrl, 0, False)
                        Return False
                    Else
                        LoginYesOrNot = True
                        frmShowErrorInfo.Close()
                        Exit Function
                    End If
                ElseIf chkuserresult = 3 Then '帐号已过期
                    ' No message here, since ChkUser already showed the expiry notice.
                    Return False
                Else 'Succeed to log on to，
                    ' Reached for status 1, which includes accounts close to expiry.
                    LoginYesOrNot = True
                    frmShowErrorInfo.Close()
                End If
            End If
        End With
ErrorTrap1:
    End Function
    '------从数据库中获取帐号的状态-----
    ''' <summary>
    ''' 从数据库中获取帐号状态。
    ''' </summary>
    ''' <param name="UserName">用户名。</param>
    ''' <returns>
    ''' 返回：
    ''' 0：表示该帐号不存在；
    ''' 1：表示该帐号存在；
    ''' 2: 表示连接服务器出错；
    ''' 3：表示该帐号已经过期。
    ''' </returns>
    ''' <remarks></remarks>
    Public Function ChkUser(ByVal UserName As String) As Byte
        On Error Resume Next
        System.Windows.Forms.Application.DoEvents()
        Dim UserStatus As Byte '0：表示不存在 1：表示存在 2: 表示连接出错 3：表示已经到期
        With frmMain
            UserStatus = 0
            Dim ChkUserSn As Byte
            ChkUserSn = GetSnLimitInfo(UserName)
            ' Code mapping: 0 stays 0, 1 and 3 become 1, 2 becomes 3 and 4 becomes 2; any other
            ' value leaves 0.
            Select Case ChkUserSn
                Case 0 '记录不存在
                    UserStatus = 0
                Case 1 '记录存在，且没有到期
                    UserStatus = 1
                Case 3 '记录存在，且将要到期,给出提示!
                    UserStatus = 1
                    ' UserDateLimit was set by the GetSnLimitInfo call above.
                    ShowErrorInfo("温馨提醒：您的帐号 " & UserName & " 即将过期(过期时间:" & UserDateLimit & " 今天:" & GetNowDate & ")，请即时续费！" & vbCrLf & vbCrLf & _
                                  "续费专员QQ：" & QQ & vbCrLf & _
                                  "软件官网：" & SoftUrl, 10, False)
                Case 2 '记录存在，已到期
                    UserStatus = 3
                    ShowErrorInfo("您的帐号：" & UserName & "已过期!请及时续费!", 0, False)
                Case 4 '连接数据库失败
                    UserStatus = 2
            End Select
        End With

        ChkUser = UserStatus
    End Function
    ''--------------------------------------------------------
    Public Function GetSnLimitInfo(ByVal SoftSn As String) As Byte
        On Error Resume Next
        System.Windows.Forms.Application.DoEvents()
        Dim GetSnLimitInfo_Result As Byte
        GetSnLimitInfo_Result = 0
        ''---------
        Dim sestr As String
        Dim seDataTable As DataTable
        Dim LoadDatebase1Result As Boolean
        Dim LimitDays As String
        Dim StartDate As String
        Dim UserDateLimitBool As Integer
        LoadDatebase1Result = OpenMysqlConn()
        ' The user name is escaped before being joined into the SQL text.
        sestr = "SELECT * FROM soft_sogousimilar_User where UserName='" & MySql.Data.MySqlClient.MySqlHelper.EscapeString(SoftSn) & "'"
        If LoadDatebase1Result Then
            ExecuteMySqlCMD(MyConn, sestr, seDataTable, Nothing, Nothing, "")
        Else
            ' Connection failure returns 4 before CloseMySqlConn is reached.
            GetSnLimitInfo_Result = 4
            Return GetSnLimitInfo_Result
        End If
        CloseMySqlConn()
        ' A result table that comes back Nothing is also reported as 4.
        If seDataTable Is Nothing Then
            GetSnLimitInfo_Result = 4
            Return GetSnLimitInfo_Result
        End If
        Dim rsrowcount As Integer
        rsrowcount = seDataTable.Rows.Count
        If rsrowcount = 0 Then
            GetSnLimitInfo_Result = 0
        Else
            GetSnLimitInfo_Result = 1
            ' Only the first matching row is read: column 2 holds the start date and column 3 the
            ' allowed day count.
            StartDate = seDataTable.Rows(0).Item(2)
            LimitDays = seDataTable.Rows(0).Item(3)
            UserDateLimit = DateAdd("D", CInt(LimitDays), CDate(StartDate))
            ' A positive difference means today is past expiry, so code 2 wins over the reminder
            ' check.
            If DateDiff("d", UserDateLimit, GetNowDate) > 0 Then '已过期，返回2
                GetSnLimitInfo_Result = 2
                Return GetSnLimitInfo_Result
            End If
            UserDateLimitBool = DateDiff("d", UserDateLimit, GetNowDate)
            ' Within the last five days up to and including expiry, the code becomes 3. For
            ' example, expiry three days away gives a difference of -3.
            If UserDateLimitBool >= -5 And UserDateLimitBool <= 0 Then '5天内即将过期，返回3
                GetSnLimitInfo_Result = 3
            End If
        End If
        Return GetSnLimitInfo_Result
    End Function
End Module
