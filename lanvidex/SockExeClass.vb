Public Class SockExeClass
    Public ip As String = JH_Data.ip
    Public host As String = JH_Data.host
    ''' <summary>
    ''' These values are read from JH_Data when the object is created; later changes to JH_Data do
    ''' not reach this instance.
    ''' </summary>
    Public port As Long = JH_Data.port
    '''<summary>
    ''' SockExe是通过socket完成请求，取得响应
    ''' Url请求地址,method请求的方法:有Get,Post
    ''' </summary>
    ''' <param name="Url">请求地址</param>
    ''' <param name="method">请求的方法:有get,post</param>
    ''' <param name="InputData">POST方式时发送的数据,格式如('a=1&b=2')</param>
    ''' <param name="ReFerer">可以假冒一个原来地址，用于一些防止盗链网站时,用非空参数</param>
    ''' <param name="keywords">要等待响应的关键字,一但含有关键字，便停止请求，返回字符串,如果无，则接收全部数据</param>
    ''' <param name="timeout">请求的超时时间，单位是秒</param>
    ''' <returns>返回响应体页面，字符串</returns>
    Public Function SockExe(ByVal Url As String, ByVal method As String, ByVal InputData As String, ByVal ReFerer As String, ByVal keywords As String, ByVal timeout As Short) As String
        SockExe = ""
        Dim sock As New Winsock
        sock.cookies = ""
        sock.ReFerer = ReFerer
        sock.method = method
        sock.InputData = InputData
        sock.Url = Url : sock.KeyWord = keywords : sock.timeout = timeout
        ' Each call uses a new Winsock with empty cookies.
        sock.jhip = ip : sock.jhport = CInt(port) : sock.Host = host : sock.wait = False
        sock.SockExe() : SockExe = sock.strRetPage : sock = Nothing
    End Function

End Class
