Class ListViewItemComparerByString
    Implements IComparer
    Private col As Integer
    ''' <summary>
    ''' 构造函数
    ''' </summary>
    Public Sub New()
        col = 0
    End Sub

    ''' <summary>
    ''' 构造函数
    ''' </summary>
    ''' <param name="column">指定的列</param>
    Public Sub New(ByVal column As Integer)
        col = column
    End Sub
    ''' <summary>
    ''' 实现IComparer接口的Compare方法
    ''' </summary>
    ''' <param name="x">第一个要比较的对象</param>
    ''' <param name="y">第二个要比较的对象</param>
    ''' <returns>表示x和y的相对大小的整数。返回值说明有：
    ''' 小于零:x小于y
    ''' 等于零：x等于y
    ''' .大于零：x大于y
    ''' </returns>
    Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements IComparer.Compare
        Return String.Compare(CType(x, ListViewItem).SubItems(col).Text, CType(y, ListViewItem).SubItems(col).Text)
    End Function

End Class
