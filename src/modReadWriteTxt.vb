' Moves text between files and controls, always using the system's default ANSI code page. ReadTxt
' and SaveTxt handle whole texts. TxtToListView and ListViewToTxt convert between tab-separated
' lines and list view rows, where Lei picks one, two or three columns, and ListViewToTxt writes
' the same layout that TxtToListView reads.
Imports System.IO
Module modReadWriteTxt
    ''' <summary>
    ''' Appends a CRLF to every line, including the last. An empty file still yields one CRLF,
    ''' because the loop body runs once before EndOfStream is checked. Any error, such as a missing
    ''' file, returns "".
    ''' </summary>
    Public Function ReadTxt(strFilePath As String) As String  '读取文本
        On Error GoTo Err_Proc
        Application.DoEvents()
        Dim r, str As String
        Dim i As Integer
        Dim strSR As StreamReader
        str = ""
        strSR = New StreamReader(strFilePath, System.Text.Encoding.Default)
        Do
            r = strSR.ReadLine()
            str = str & r & vbCrLf
            i = i + 1  '返回值
        Loop Until strSR.EndOfStream()  ' 判断是否当前的读取位置已经是文件结尾，如果是，退出循环；如果不是，继续循环
        strSR.Close()
        ReadTxt = str
        Exit Function
Err_Proc:
        ReadTxt = ""
    End Function
    Public Sub SaveTxt(strFilePath As String, strText As String)
        On Error Resume Next
        Application.DoEvents()
        Dim sw As New StreamWriter(strFilePath, False, System.Text.Encoding.Default)
        ' Every piece is written with a line ending, except the empty piece after a final CRLF, so
        ' text read by ReadTxt is saved without an extra empty line.
        Dim ArrStr() As String = Split(strText, vbCrLf)
        For i = 0 To UBound(ArrStr)
            If i < UBound(ArrStr) Or ArrStr(i) <> "" Then sw.WriteLine(ArrStr(i))
        Next
        sw.Close()
    End Sub
    ''' <summary>
    ''' Adds rows after any existing items and trims each column. For Lei 2 or 3, each line needs at
    ''' least one or two tabs; otherwise indexing pd raises an error, which reaches the caller
    ''' because this routine has no handler.
    ''' </summary>
    Public Sub TxtToListView(strFilePath As String, lstName As ListView, Lei As Byte)
        Application.DoEvents()
        Dim lines() As String = System.IO.File.ReadAllLines(strFilePath, System.Text.Encoding.Default)
        For i As Integer = 0 To lines.Length - 1
            Application.DoEvents()
            Dim pd As String() = Split(lines(i), vbTab)
            Select Case Lei
                Case 1
                    lstName.Items.Add(lines(i).Trim)
                Case 2
                    lstName.Items.Add(pd(0).Trim)
                    lstName.Items(lstName.Items.Count - 1).SubItems.Add(pd(1).Trim)
                Case 3
                    lstName.Items.Add(pd(0).Trim)
                    lstName.Items(lstName.Items.Count - 1).SubItems.Add(pd(1).Trim)
                    lstName.Items(lstName.Items.Count - 1).SubItems.Add(pd(2).Trim)
            End Select
        Next
    End Sub
    ''' <summary>
    ''' Overwrites the file. Item Text is the first column and SubItems(1) and SubItems(2) are the
    ''' next ones, so Lei 2 or 3 needs that many subitems on every row.
    ''' </summary>
    Public Sub ListViewToTxt(strFilePath As String, lstName As ListView, Lei As Byte)
        Application.DoEvents()
        Dim sw As New StreamWriter(strFilePath, False, System.Text.Encoding.Default)
        For Each sRtn As ListViewItem In lstName.Items
            Application.DoEvents()
            Select Case Lei
                Case 1
                    sw.WriteLine(sRtn.Text.Trim)
                Case 2
                    sw.WriteLine(sRtn.Text.Trim & vbTab & sRtn.SubItems(1).Text.Trim)
                Case 3
                    sw.WriteLine(sRtn.Text.Trim & vbTab & sRtn.SubItems(1).Text.Trim & vbTab & sRtn.SubItems(2).Text.Trim)
            End Select
        Next
        sw.Close()
    End Sub
End Module
