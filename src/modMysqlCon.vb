Imports MySql.Data.MySqlClient
Module modMysqlCon
    Public MyConn As New MySqlConnection   'MySqlConnection类MySqlCommandMySql语句对象       
    Public Function OpenMysqlConn() As Boolean  '函数 打开数据库
        Application.DoEvents()
        Dim ConStr As String = String.Format("server={0};user id={1}; password={2}; database=softuser; pooling=false", "db.softsite.example", "softuser", "<DB_PASSWORD>")
        ' Every open replaces MyConn with a new connection. Because pooling=false, each open is a
        ' fresh server connection.
        MyConn = New MySqlConnection(ConStr)
        Try       '捕获事件
            MyConn.Open()
            OpenMysqlConn = True
        Catch ex As Exception
            ' Only True or False is reported; the exception text is dropped.
            OpenMysqlConn = False
            Exit Function
        End Try
    End Function
    Public Sub CloseMySqlConn()     '函数
        On Error Resume Next
        Application.DoEvents()
        If MyConn.State = ConnectionState.Closed Then Exit Sub
        MyConn.Close()
    End Sub
    '执行 MysqlCMD语句
    Public Function ExecuteMySqlCMD(ByRef iconn As MySqlConnection, ByRef MySqlCMD As String, Optional ByRef Err As String = "") As Boolean
        Application.DoEvents()
        ' Line breaks become spaces, so words on either side of a break stay apart. MySqlCMD is
        ' ByRef, so the caller's string changes too.
        MySqlCMD = Replace(MySqlCMD, vbCr, " ")
        MySqlCMD = Replace(MySqlCMD, vbLf, " ")
        Err = ""
        Dim myCom As MySqlCommand = Nothing
        Dim myReader As MySqlDataReader = Nothing
        ' Each non-empty piece between semicolons runs as its own command. A ";" inside a quoted
        ' literal does not split: only one followed by whole literals up to the end does.
        Dim CmdArray() As String = System.Text.RegularExpressions.Regex.Split(MySqlCMD, ";(?=(?:[^'""]|'(?:[^'\\]|\\.)*'|""(?:[^""\\]|\\.)*"")*$)")
        Dim CmdStr As String
        If CmdArray Is Nothing Then ExecuteMySqlCMD = False : Exit Function
        Try
            For Each CmdStr In CmdArray
                If CmdStr = "" Then Continue For
                myCom = New MySqlCommand(CmdStr, iconn)
                myReader = myCom.ExecuteReader()
                myReader.Close()
            Next
            ExecuteMySqlCMD = True
        Catch E As MySqlException
            Err = E.Message
            Exit Function
        End Try
    End Function
    '执行 MysqlCMD语句
    Public Function ExecuteMySqlCMD(ByRef iconn As MySqlConnection, ByRef MySqlCMD As String, ByRef iDataTable As DataTable, Optional ByRef iMySqlDataAdapter As MySqlDataAdapter = Nothing, Optional ByRef iMySqlCommandBuilder As MySqlCommandBuilder = Nothing, Optional ByRef Err As String = "") As Boolean
        Application.DoEvents()
        MySqlCMD = Replace(MySqlCMD, vbCr, " ")
        MySqlCMD = Replace(MySqlCMD, vbLf, " ")
        Err = ""
        Dim Str() As String = Split(MySqlCMD, ";")
        If Str Is Nothing Then ExecuteMySqlCMD = False : Exit Function
        Try
            ' Only the first statement before ";" fills the table; later ones are ignored.
            If Str(0) = "" Then ExecuteMySqlCMD = False : Exit Function
            iDataTable = New DataTable
            iMySqlDataAdapter = New MySqlDataAdapter(Str(0), iconn)
            iMySqlCommandBuilder = New MySqlCommandBuilder(iMySqlDataAdapter)
            iMySqlDataAdapter.Fill(iDataTable)
            ExecuteMySqlCMD = True
        Catch E As MySqlException
            Err = E.Message
            Exit Function
        End Try
    End Function
End Module
