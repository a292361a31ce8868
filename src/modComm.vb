' Holds the program's shared settings and general helpers. LoadConfig opens the database
' connection, reads the server's current date into GetNowDate and copies one config row into the
' public fields. UpdateYesNot and LoadSetSoftStartDate then read those fields, so LoadConfig has
' to run first. UpdateYesNot turns SoftVer and SoftNewVer into dates and, when the new one is
' later, offers or forces the download through IsWebUrl and OpenUrl. The remaining helpers cover
' the registry, timed messages, hashing, random numbers, percent-encoding, removing duplicates
' from text and list views, and extracting substrings. Every routine except IsWebUrl skips runtime
' errors through On Error Resume Next.
Imports Microsoft.Win32
Imports System.Text
Imports System.Security.Cryptography
Module modComm
    Public SoftVer As String
    ''' <summary>
    ''' Set by LoadSetSoftStartDate, either from the registry or from GetNowDate on first use.
    ''' </summary>
    Public RegStartDate As Date '软件开始使用日期
    ''' <summary>
    ''' Comes from the database server's clock, not the local one, so changing the PC clock does not
    ''' change it.
    ''' </summary>
    Public GetNowDate As Date '获取服务器日期
    Public SoftName As String  '软件名称
    Public SoftNewVer As String '软件新版本号
    Public SoftNewDownUrl As String '软件新版本下载地址
    Public FoceUpdate As String '是否强制更新0不1强制
    Public UpdateMess As String '更新说明
    Public SoftOnOff As String '软件是开关,1为开、0为关
    Public SoftOffInfo As String '关闭时显示的内容
    Public SoftUrl As String '软件官网地址
    Public VideoUrl As String '视频教程
    Public QQ As String  'QQ
    Public QQGroup As String '软件QQ群
    Public TitleAd As String '标题广告，1正常版，0广告版
    Public RegSave As String '软件注册码保存路径
    Public TimeLimit As String  '是时间限制，1是，0否
    Public LimTimeNum As String '限制使用时间，为数字
    Public SeoOnOff As String '是否开启SEO查询，1是，0否
    ''' <summary>
    ''' Filled with CByte, so the stored value has to lie within 0 to 255.
    ''' </summary>
    Public SEOkyNum As Byte  '可以查询SEO的数量
    ''' <summary>
    ''' Opens the connection, takes the server date and the first config row, then closes the
    ''' connection. Everything that reads the public fields depends on this having run.
    ''' </summary>
    Public Sub LoadConfig()
        On Error Resume Next
        Application.DoEvents()
        ' A failed connection shows the message for 8 seconds, and ShowErrorInfo then ends the
        ' whole program.
        If OpenMysqlConn() = False Then
            ShowErrorInfo("连接服务器出错，请重启软件或稍候再试，或卸载原软件，下载软件重装安装(下载地址：http://www.softsite.example/SoftDown/SogouSimilar.rar)；软件官网：http://www.softsite.example", 8, True)
            Exit Sub
        End If
        Dim Mydr As System.Data.DataTable
        ' Passing Mydr selects the DataTable overload, which fills a new table from the first
        ' statement only.
        ExecuteMySqlCMD(MyConn, "select date_format(now(),'%Y-%m-%d')", Mydr)
        GetNowDate = CDate(Mydr.Rows(0).Item(0))
        ' Only row 0 is read. Column 0 is skipped, and columns 1 through 17 map in order onto the
        ' fields below. An empty table makes each read fail silently, so every field keeps its
        ' earlier value.
        ExecuteMySqlCMD(MyConn, "select * from soft_sogousimilar_config", Mydr)
        SoftName = CStr(Mydr.Rows(0).Item(1))
        SoftNewVer = CStr(Mydr.Rows(0).Item(2))
        SoftNewDownUrl = CStr(Mydr.Rows(0).Item(3))
        FoceUpdate = CStr(Mydr.Rows(0).Item(4))
        UpdateMess = CStr(Mydr.Rows(0).Item(5))
        SoftOnOff = CStr(Mydr.Rows(0).Item(6))
        SoftOffInfo = CStr(Mydr.Rows(0).Item(7))
        SoftUrl = CStr(Mydr.Rows(0).Item(8))
        VideoUrl = CStr(Mydr.Rows(0).Item(9))
        QQ = CStr(Mydr.Rows(0).Item(10))
        QQGroup = CStr(Mydr.Rows(0).Item(11))
        TitleAd = CStr(Mydr.Rows(0).Item(12))
        RegSave = CStr(Mydr.Rows(0).Item(13))
        TimeLimit = CStr(Mydr.Rows(0).Item(14))
        LimTimeNum = CStr(Mydr.Rows(0).Item(15))
        SeoOnOff = CStr(Mydr.Rows(0).Item(16))
        SEOkyNum = CByte(Mydr.Rows(0).Item(17))
        CloseMySqlConn()
    End Sub
    ''' <summary>
    ''' Turns both version strings into dates and compares them. For example, "V2014.5 build 20"
    ''' becomes 2014-5-20 after " build " becomes "-", "V" is removed and dots become dashes.
    ''' </summary>
    Public Sub UpdateYesNot()
        On Error Resume Next
        Application.DoEvents()
        Dim sfVer, SNewVer
        sfVer = Replace(SoftVer, " build ", "-")
        SNewVer = Replace(SoftNewVer, " build ", "-")
        sfVer = Replace(sfVer, "V", "")
        SNewVer = Replace(SNewVer, "V", "")
        sfVer = Replace(sfVer, ".", "-")
        SNewVer = Replace(SNewVer, ".", "-")
        ' If either string does not parse as a date, the error is skipped and Day stays 0, so no
        ' update is offered.
        Dim Day As Integer = DateDiff("d", CDate(sfVer), CDate(SNewVer))
        If Day > 0 Then
            '软件已更新，则提示
            frmShowErrorInfo.Close()
            ' Only the value "0" leaves the update optional; any other value forces it.
            If FoceUpdate = "0" Then
                If MsgBox("检查到最新版本" & SoftNewVer & "，是否现在下载最新版本？" & vbCrLf & vbCrLf & "更新说明：" & vbCrLf & UpdateMess, vbQuestion + vbYesNo, "检查更新") = vbYes Then
                    '下载最新版本
                    If IsWebUrl(SoftNewDownUrl) Then OpenUrl(SoftNewDownUrl)
                End If
            Else
                ' After the message, the download page opens and End terminates the program, so
                ' the old version cannot keep running.
                MsgBox("检查到最新版本" & SoftNewVer & "，当前旧版本已禁止使用，请立即下载最新版本！点 确定 后自动下载最新版本！" & vbCrLf & vbCrLf & "更新说明：" & vbCrLf & UpdateMess, vbInformation, "检查更新")
                '下载最新版本
                If IsWebUrl(SoftNewDownUrl) Then OpenUrl(SoftNewDownUrl)
                End
            End If
        End If
    End Sub
    ''' <summary>
    ''' Accepts only absolute http or https addresses, so a config value holding a path or another
    ''' scheme is never passed to OpenUrl.
    ''' </summary>
    Private Function IsWebUrl(strUrl As String) As Boolean
        Dim u As Uri = Nothing
        Return Uri.TryCreate(strUrl, UriKind.Absolute, u) AndAlso (u.Scheme = Uri.UriSchemeHttp OrElse u.Scheme = Uri.UriSchemeHttps)
    End Function
    Public Sub OpenUrl(strUrl As String)
        On Error Resume Next
        Application.DoEvents()
        ' Mono's shell execute opens no URL on Linux, so there the URL goes to xdg-open.
        If Environment.OSVersion.Platform = PlatformID.Unix Then System.Diagnostics.Process.Start("xdg-open", strUrl) Else System.Diagnostics.Process.Start(strUrl)  '打开链接
    End Sub
    ''' <summary>
    ''' Opens the key under HKEY_CURRENT_USER, creating it first if it is missing, and returns the
    ''' named value. A missing value yields Nothing, which Trim turns into "" in
    ''' LoadSetSoftStartDate.
    ''' </summary>
    Public Function GetReg(ByVal RegPath As String, ByVal RegValue As String) As String   '读取注册表
        On Error Resume Next
        Application.DoEvents()
        Dim Key1 As RegistryKey = Registry.CurrentUser
        Dim Root As RegistryKey = Key1.OpenSubKey(RegPath, True)
        If Root Is Nothing Then
            Root = Key1.CreateSubKey(RegPath)
        End If
        Key1 = Key1.OpenSubKey(RegPath, True)
        GetReg = Key1.GetValue(RegValue)
        Key1.Close()
        Root.Close()
    End Function
    ''' <summary>
    ''' Uses the same open-or-create steps as GetReg, then stores txtValue as a string value.
    ''' </summary>
    Public Sub WriteReg(ByVal RegPath As String, ByVal RegValue As String, ByVal txtValue As String)   '写入注册表
        On Error Resume Next
        Application.DoEvents()
        Dim Key1 As RegistryKey = Registry.CurrentUser
        Dim Root As RegistryKey = Key1.OpenSubKey(RegPath, True)
        If Root Is Nothing Then
            Root = Key1.CreateSubKey(RegPath)
        End If
        Key1 = Key1.OpenSubKey(RegPath, True)
        Key1.SetValue(RegValue, txtValue)
        Key1.Close()
        Root.Close()
    End Sub
    ''' <summary>
    ''' Keeps the first-use date under the value name QQ in the RegSave key. On the first run it
    ''' writes the server date from LoadConfig; later runs read that string back and convert it to a
    ''' Date, so the date survives restarts.
    ''' </summary>
    Public Sub LoadSetSoftStartDate()
        On Error Resume Next
        Application.DoEvents()
        On Error Resume Next
        If Trim(GetReg(RegSave, "QQ")) = "" Then
            RegStartDate = GetNowDate
            WriteReg(RegSave, "QQ", RegStartDate)
        Else
            RegStartDate = GetReg(RegSave, "QQ")
        End If
    End Sub
    ''' <summary>
    ''' Replaces the window text with the message, prefixed by the local time as in "14:05 -&gt; ".
    ''' PauseTime is in seconds: 0 leaves the window open and returns at once. Otherwise it waits
    ''' PauseTime*1000 ms, then ends the program or closes the window, depending on boolEnd.
    ''' </summary>
    Public Sub ShowErrorInfo(ErrorInfo As String, PauseTime As Long, boolEnd As Boolean)
        On Error Resume Next
        Application.DoEvents()
        frmShowErrorInfo.Show()
        frmShowErrorInfo.txtErrorInfo.Text = Format(My.Computer.Clock.LocalTime, "HH:mm") & " -> " & ErrorInfo & vbCrLf
        If PauseTime <> 0 Then
            Pause(PauseTime * 1000)
            If boolEnd = True Then
                End
            Else
                frmShowErrorInfo.Close()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Waits on a Stopwatch while pumping the message loop, so the window keeps painting and
    ''' handling input, and other event handlers can run during the wait.
    ''' </summary>
    Public Sub Pause(Int_MilliSecond As Integer)
        On Error Resume Next
        Application.DoEvents()
        Dim sw As New Stopwatch
        sw.Start()
        Do While sw.ElapsedMilliseconds < Int_MilliSecond
            Application.DoEvents()
        Loop
        sw.Stop()
    End Sub
    ''' <summary>
    ''' Hashes the ASCII bytes of strSource, so each non-ASCII character becomes "?" before hashing.
    ''' Code 16 takes bytes 4 to 11 and code 32 takes all 16. Each byte is passed through Hex and
    ''' lower-cased.
    ''' </summary>
    Public Function MD5(ByVal strSource As String, ByVal Code As Short) As String
        On Error Resume Next
        Application.DoEvents()
        Dim i As Integer, strRtn As String, _
        md5obj As HashAlgorithm, _
        byteRslt() As Byte, _
        CryObj As New ASCIIEncoding
        byteRslt = CryObj.GetBytes(strSource)
        md5obj = CryptoConfig.CreateFromName("MD5")
        byteRslt = md5obj.ComputeHash(byteRslt)
        Select Case Code
            Case 16 'MD5-16 strRtn为4到12的部分
                For i = 4 To 11
                    strRtn &= Hex(byteRslt(i)).ToLower
                Next
            Case 32 'MD5-32
                For i = 0 To 15
                    strRtn &= Hex(byteRslt(i)).ToLower
                Next
            Case Else '其它
                For i = 0 To byteRslt.Length - 1
                    strRtn &= Hex(byteRslt(i)).ToLower
                Next
        End Select
        Return strRtn
    End Function
    ''' <summary>
    ''' Random.Next excludes the upper bound, so GetRank(1, 10) gives a value from 1 to 9.
    ''' </summary>
    Public Function GetRank(intFrom As Long, intEnd As Long)
        On Error Resume Next
        Application.DoEvents()
        Dim MyR As New Random
        GetRank = MyR.Next(intFrom, intEnd)
    End Function
    ''' <summary>
    ''' Percent-encodes text as UTF-8 by hand. Characters below 128 are copied unchanged, those
    ''' below 2048 become two escaped bytes, and the rest become three. For example, é (233) fails
    ''' the &amp;HFF80 test but passes &amp;HF800, giving %C3%A9.
    ''' </summary>
    Public Function sUTF8(ByVal szInput)
        On Error Resume Next
        Application.DoEvents()
        Dim Code, I
        Dim szChar As String, szTemp As String
        Dim szRet As String
        szRet = ""
        If szInput = "" Then
            sUTF8 = szInput
            Exit Function
        End If
        For I = 1 To Len(szInput)
            szChar = Mid(szInput, I, 1)
            Code = AscW(szChar)
            ' Shifts a negative code into 0 to 65535, so the bit tests below see an unsigned
            ' value.
            If Code < 0 Then Code = Code + 65536
            If (Code And &HFF80) = 0 Then
                szRet = szRet & szChar
            ElseIf (Code And &HF800) = 0 Then
                szTemp = "%" & _
                Hex(Code \ 64 Or &HC0) & "%" & _
                Hex(Code And &H3F Or &H80)
                szRet = szRet & szTemp
            Else
                ' Three-byte form, for example code 20013: 20013\4096 = 4 gives E4, (20013\64) And
                ' 63 = 56 gives B8, and 20013 And 63 = 45 gives AD, so the result is %E4%B8%AD.
                szTemp = "%" & _
                Hex(Code \ 4096 Or &HE0) & "%" & _
                Hex(Code \ 64 And &H3F Or &H80) & "%" & _
                Hex(Code And &H3F Or &H80)
                szRet = szRet & szTemp
            End If
        Next
        sUTF8 = szRet
    End Function
    ''' <summary>
    ''' Removes repeated lines and keeps the first occurrence of each in its original order. Each
    ''' hashtable key is the insertion index, so reading keys 0 to Count-1 rebuilds the order; lines
    ''' a, b, a, c become a, b, c.
    ''' </summary>
    Public Sub ClearTextRepeat(txtBox As TextBox)
        On Error Resume Next
        Application.DoEvents()
        Dim str() As String  '创建一个字符串数组
        Dim i As Integer
        Dim p As Integer
        Dim d As Integer
        str = txtBox.Lines  '把文本框每一行的内容赋值给字符串数组
        p = str.Length
        Dim mytable As System.Collections.Hashtable  '创建一个哈希表
        mytable = New Hashtable
        ' Adding the first line up front means the loop finds it already present at i = 0. With no
        ' lines this add fails silently, and the box ends up empty.
        mytable.Add(mytable.Count, str(0))  '把数组的第一个添加进哈希表
        For i = 0 To p - 1
            Application.DoEvents()
            If mytable.ContainsValue(str(i)) = False Then  '如果哈希表没有遇到数组的每一个项目
                mytable.Add(mytable.Count, str(i))  '每遇到一遍，把项目添加到哈希表一遍
            End If
        Next
        txtBox.Text = Convert.ToString(mytable(0))
        For d = 1 To mytable.Count - 1
            Application.DoEvents()
            txtBox.Text = txtBox.Text & vbCrLf & Convert.ToString(mytable(d)) '把我哈希表的值添加到文本框
        Next d
    End Sub
    ''' <summary>
    ''' Compares each item's first column with every earlier item and removes the later copy, so the
    ''' first occurrence stays. It walks from the end, so a removal only shifts items already
    ''' checked. Returns the number removed; A, B, A gives 1.
    ''' </summary>
    Public Function ClearListViewRepeat(listViewName As ListView) As Integer
        On Error Resume Next
        Application.DoEvents()
        Dim I As Integer, j As Integer
        Dim IntBefore As Integer = listViewName.Items.Count
        For I = listViewName.Items.Count - 1 To 0 Step -1
            Application.DoEvents()
            For j = 0 To I - 1
                Application.DoEvents()
                If listViewName.Items(I).SubItems.Item(0).Text = listViewName.Items(j).SubItems.Item(0).Text Then
                    listViewName.Items(I).Remove()
                End If
            Next
        Next
        Dim IntAfter As Integer = listViewName.Items.Count
        ClearListViewRepeat = IntBefore - IntAfter
    End Function
    ''' <summary>
    ''' Joins every substring found between FirstStr and the next EndStr with SplitStr. For example,
    ''' "&lt;b&gt;x&lt;/b&gt;&lt;b&gt;y&lt;/b&gt;" with "&lt;b&gt;", "&lt;/b&gt;" and "," gives
    ''' "x,y". No match leaves the result Nothing, and a FirstStr with no EndStr after it ends the
    ''' search with what has been collected so far.
    ''' </summary>
    Public Function FindStrMulti(ByVal AllStr As String, ByVal FirstStr As String, ByVal EndStr As String, ByVal SplitStr As String) As String
        On Error Resume Next
        Application.DoEvents()
        Dim FindNum As Integer, StartPos As Integer
        StartPos = 1
        While True
            Application.DoEvents()
            FindNum = InStr(StartPos, AllStr, FirstStr)
            If FindNum = 0 Then Exit Function
            FindNum = FindNum + Len(FirstStr)
            ' The next search for FirstStr starts from this EndStr position.
            StartPos = InStr(FindNum, AllStr, EndStr)
            If StartPos > 0 Then
                FindStrMulti = IIf(Len(FindStrMulti) > 0, FindStrMulti & SplitStr, "") & Mid(AllStr, FindNum, StartPos - FindNum)
            Else
                Exit While
            End If
        End While
    End Function
    ''' <summary>
    ''' Returns seconds since local midnight; 01:02:03 gives 3723.
    ''' </summary>
    Public Function Timer1() As Long
        On Error Resume Next
        Application.DoEvents()
        Dim tsTime As TimeSpan = Now.TimeOfDay
        Timer1 = tsTime.Hours * 3600 + tsTime.Minutes * 60 + tsTime.Seconds
    End Function
End Module
