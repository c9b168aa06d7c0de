' Sends one HTTP GET or POST over a raw TcpClient, optionally through a proxy CONNECT tunnel, and
' collects the decoded reply into strRetPage and http_h. Callers fill the Friend fields and then
' call SockExe. SockExe waits for a free slot in the shared SockCont counters, runs SockExe2 on a
' worker thread, and polls _finished until it is set or about 60 s pass. SockExe2 builds the
' request text, connects with retries, sends it and reads through ClassEncode until an end
' condition holds. Progress goes to the userfrmwh form through Addmsg and Add_Text.
Imports System.Net.Sockets
Imports System.IO
Imports System.Xml
Imports System.Text

''' <summary>
''' 网络连接2.0
''' </summary>
Public Class Winsock

#Region "连接参数"
    Public _finished As Boolean = False
    ''' <summary>
    ''' Holds the request path on entry, but SockExe2 overwrites it with the whole request line
    ''' (method, path, HTTP/1.1 and CRLF), so after a call it no longer holds the bare path.
    ''' </summary>
    Friend Url As String = ""
    Friend method As String = ""
    Friend InputData As String = ""
    Friend ReFerer As String = ""
    ''' <summary>
    ''' Substrings separated by "##". In a chunked reply, finding any non-empty one ends the read
    ''' early.
    ''' </summary>
    Friend KeyWord As String = ""
    ''' <summary>
    ''' Either bare cookie pairs or a full "Cookie:" line. SockExe2 rewrites it into the final
    ''' header text, including the blank line that ends the header block.
    ''' </summary>
    Friend cookies As String = ""
    Friend strRetPage As String = "" '返回页面
    Friend errtext As String = ""
    Friend timeout As Short = 5
    ''' <summary>
    ''' When False, SockExe does not wait for a free slot and takes one even if SockcontMax has
    ''' already been reached.
    ''' </summary>
    Friend wait As Boolean = True
    Friend jhport As Integer = 80
    Friend jhip As String = PBModule1.JH_Data.ip
    Friend Host As String = PBModule1.JH_Data.host
    ''' <summary>
    ''' Header part of the reply as exposed by ClassEncode.httphead, refreshed after each read.
    ''' </summary>
    Friend http_h As String = ""

    Friend proxyHost As String = "" '代理ip
    Friend proxyPort As Integer = 9999 '代理端口
    Friend proxyEnable As Boolean = False '使用代理
    Friend userfrmwh As UserFrm
    Private client As TcpClient ' the request's connection; SockExe closes it when it aborts SockExe2
#End Region

#Region "发送头"
    Private Const H_A = "Accept: image/gif, image/x-xbitmap, image/jpeg, image/pjpeg, application/x-shockwave-flash, application/xaml+xml, application/x-ms-xbap, application/x-ms-application, application/vnd.ms-excel, application/vnd.ms-powerpoint, application/msword, */*" & vbCrLf
    Private Const H_G = "Accept-Language: zh-cn" & vbCrLf
    Private Const H_type = "Content-Type: application/x-www-form-urlencoded" & vbCrLf
    Private Const H_encode = "Accept-Encoding: gzip, deflate" & vbCrLf
    Private Const H_user = "User-Agent: Mozilla/4.0 (compatible; MSIE 7.0; Windows NT 5.2; .NET CLR 1.1.4322; .NET4.0C; .NET4.0E; .NET CLR 2.0.50727)" & vbCrLf
    Private Const H_C = "Connection: Keep-Alive" & vbCrLf
    Private Const H_Cache = "Cache-Control: no-cache" & vbCrLf

    ''' <summary>
    ''' Extra header lines placed after the fixed ones and directly before cookies, so the text must
    ''' be empty or end with CRLF or the Cookie line would be joined to it.
    ''' </summary>
    Friend Http_hh As String = PBModule1.Http_head_Server

#End Region

#Region "连接计时"
    ''' <summary>
    ''' Set when a slot is taken. Is_connet is True from then until SockExe2 reaches its end label.
    ''' </summary>
    Friend Start_time As Date = Now '开始连接的时间
    Friend Is_connet As Boolean = False

#End Region

    Const TestSw As Long = 1 '指示是否 test
    ''' <summary>
    ''' Forwards a status message to the form with category 0. Any exception from the form call is
    ''' swallowed, so logging never interrupts a request.
    ''' </summary>
    Public Sub Addmsg(ByVal msg As String)
        Try
            If Not IsDBNull(userfrmwh) Then
                userfrmwh.addmsg(0, msg)
            Else
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Passes text to the form's add_Text, swallowing any exception the same way as Addmsg.
    ''' </summary>
    Public Sub Add_Text(ByVal msg As String)
        Try
            If Not IsDBNull(userfrmwh) Then
                userfrmwh.add_Text(msg)
            End If
        Catch ex As Exception

        End Try
    End Sub

    Public Sub SockExe()

        ' With TestUser set, requests go out only when the configured host contains "sjjh".
        ' Otherwise the call returns as finished without sending.
        If TestUser Then
            If InStr(LCase(Trim(JH_Data.host)), "sjjh", CompareMethod.Text) <= 0 Then
                _finished = True
                Exit Sub
            End If
        End If

        ' Wiat counts threads waiting for a slot. Each exit from the wait below decrements it
        ' again before leaving.
        SyncLock SockCont.Lock
            SockCont.Wiat += 1
        End SyncLock

        ' Counts 50 ms sleeps, so the limit of 400 gives up after roughly 20 s.
        Dim waitPolls As Long = 0
wt:
        While SockCont.sockCont >= SockCont.SockcontMax
            If Not wait Then Exit While
            ' Requests whose Url contains ttnew.asp or jhchata.asp never wait. They return at once
            ' as finished, with no reply.
            If InStr(Url, "ttnew.asp", CompareMethod.Text) > 0 Or InStr(Url, "jhchata.asp", CompareMethod.Text) > 0 Then
                '聊天不等待
                SyncLock SockCont.Lock
                    SockCont.Wiat -= 1
                End SyncLock
                _finished = True '马上退出
                Exit Sub
            End If
            ' This line is outside any Try, so waiting requires userfrmwh and its OL to be set.
            Console.Write(userfrmwh.OL.name & "-->等待连接: " & Url & vbCrLf)
            waitPolls = waitPolls + 1
            If waitPolls > 400 Then '20秒超过马上退出线程
                SyncLock SockCont.Lock
                    SockCont.Wiat -= 1
                End SyncLock
                ' Leaves _finished False, so the caller can see that nothing was sent and retry.
                _finished = False '强制重联
                Addmsg("连接线程满")
                Exit Sub
            End If
            System.Threading.Thread.Sleep(50)
            Addmsg("等待连接")
            ' Checked on each wait cycle, so shutdown ends a waiting request within about 50 ms.
            If APPlication_ExitSW Then
                strRetPage = "系统准备退出!"
                SyncLock SockCont.Lock
                    SockCont.Wiat -= 1
                End SyncLock
                _finished = True
                Exit Sub
            End If
        End While
        SyncLock SockCont.Lock
            ' Checked again under the lock: of the threads that saw the same free slot, only the
            ' first takes it and the others wait again.
            If wait And SockCont.sockCont >= SockCont.SockcontMax Then GoTo wt
            SockCont.Wiat -= 1
            SockCont.sockCont += 1
        End SyncLock
        '只能连个允许的线程
        Start_time = Now
        Is_connet = True
        ' Reset before the worker starts, so the poll loop below ends only on the worker's own
        ' completion or the time limit.
        _finished = False
        Dim worker As System.Threading.Thread
        worker = New System.Threading.Thread(AddressOf SockExe2)
        worker.Start()
        Dim runPolls As Long
        runPolls = 0
        ' Polls the flag set by SockExe2 every 100 ms. After 600 polls (about 60 s) the worker is
        ' aborted and its connection closed.
        While Not _finished
            System.Threading.Thread.Sleep(100)  '结束 超时1分钟
            runPolls += 1
            ' After the abort the slot is still released, but _finished stays False and strRetPage
            ' holds whatever had been read so far.
            If runPolls >= 600 Then
                Try
                    worker.Abort() '强制结束子线程
                    client.Close()
                Catch ex As Exception

                End Try
                GoTo xz
            End If
        End While
' Every path that took a slot passes here once, so sockCont returns to its count before this call.
xz:
        SyncLock SockCont.Lock
            SockCont.sockCont -= 1
        End SyncLock
    End Sub

    ''' <summary>
    ''' Returns the redirect line from a header block, from the start of "Location:" up to the next
    ''' CRLF, with the label included. For example, "HTTP/1.1 302" CRLF "Location: /a.asp" CRLF
    ''' gives "Location: /a.asp". It returns an empty string when there is no label or no CRLF after
    ''' it.
    ''' </summary>
    Public Function geturl(ByVal head As String) As String
        Dim labelPos As Long
        Dim lineEnd As Long
        geturl = ""
        Try
            labelPos = InStr(head, "Location:", CompareMethod.Text)
            If labelPos > 0 Then
                lineEnd = InStr(labelPos, head, vbCrLf, CompareMethod.Text)
                If lineEnd > labelPos Then
                    geturl = Mid(head, labelPos, lineEnd - labelPos)
                    Exit Function
                End If
            End If
        Catch ex As Exception

        End Try
    End Function

    ''' <summary>
    ''' Runs on the worker thread started by SockExe. Each path here sets _finished True before
    ''' ending, which is what releases SockExe's poll loop.
    ''' </summary>
    Public Sub SockExe2()
        If APPlication_ExitSW Then
            strRetPage = "系统准备退出!"
            _finished = True
            GoTo xxxxccc
        End If

        ' An empty cookie value becomes a single CRLF, which on its own ends the header block.
        If cookies = "" Then
            cookies = vbCrLf
        Else
            If InStr(cookies, "Cookie:") <= 0 Then    '当不是完整的头时
                cookies = "Cookie: " & cookies
            End If
            ' The stored value from ini_r_w is put in front of the existing pairs. With cookies
            ' "a=1" and stored "k", the line becomes "Cookie: k;a=1". A stored "k;" would give
            ' "k;;", which the next step collapses to "k;".
            Dim cok1 As String = ini_r_w("", "sys_regjm", OPT_TYPE_NUM.system, "", 0) & ";"
            cookies = Replace(cookies, "Cookie: ", "Cookie: " + cok1, , -1, CompareMethod.Text)
            cookies = Replace(cookies, ";;", ";", , -1, CompareMethod.Text)
            Add_Text(cookies)

            ' The prefix guarantees at least 7 characters, so the start position passed to Mid
            ' stays positive. A CRLF closes the Cookie line unless it already ends with one; the
            ' last CRLF closes the header block.
            If Mid(cookies, Len(cookies) - 1, 2) <> vbCrLf Then cookies = cookies + vbCrLf
            cookies = cookies + vbCrLf
        End If

        '*************************** 设置主机
        Dim hostHeader As String = "Host: " & Host & vbCrLf

        ' Any method other than POST, including an empty one, is sent as GET.
        method = UCase(method)
        If method <> "POST" Then method = "GET"
        ' A value already containing "Referer:" is used as given plus CRLF, while a bare URL gets
        ' the label. Afterwards %host% is replaced by Host.
        If ReFerer <> "" Then
            If InStr(ReFerer, "Referer:", CompareMethod.Text) > 0 Then
                ReFerer = ReFerer & vbCrLf
            Else
                ReFerer = "Referer: " & ReFerer & vbCrLf
            End If
        End If
        ReFerer = Replace(ReFerer, "%host%", Host, , -1, CompareMethod.Text)

        Dim request As String = ""

        Url = method & " " & Url & " " & "HTTP/1.1" & vbCrLf

        Dim strFetchContent As String = ""
        ' Only POST adds Content-Type, Content-Length and Cache-Control, with InputData placed
        ' after the blank line that cookies supplies. Len counts characters, which equals the byte
        ' count because the ASCII encoding below writes one byte per character.
        If method = "POST" Then
            strFetchContent = _
               H_A & ReFerer & _
            H_G & _
            H_type & _
            H_encode & _
            H_user & _
            hostHeader & _
            "Content-Length: " & Len(InputData) & vbCrLf & _
               H_C & _
               H_Cache & _
               Http_hh & _
               cookies & _
               InputData
        Else
            strFetchContent = _
               H_A & ReFerer & _
                H_G & _
                H_encode & _
               H_user & _
               hostHeader & H_C & _
               Http_hh & _
               cookies
        End If

        request = Url & strFetchContent
        ' ASCII turns each non-ASCII character into "?", so InputData, cookies and the headers
        ' must already be plain ASCII or URL-encoded.
        Dim encoding As Encoding = System.Text.Encoding.ASCII
        Dim thedata() As Byte
        '封装命令字符串
        thedata = encoding.GetBytes(request)
        client = New TcpClient '创建TcpClient实例
        ' With linger on and 3 s, Close waits up to 3 s for unsent data.
        client.LingerState = New LingerOption(True, 3) '立即关闭
        client.ReceiveTimeout = 20000
        client.SendTimeout = 20000
        If timeout < 2 Then timeout = 2
        ' Makes Sock_ConNetCont connection attempts. After a failure the closed socket is replaced
        ' by a new one with the same settings, because a closed TcpClient cannot connect again.
        For i As Short = 1 To Sock_ConNetCont
            Try
                If proxyEnable Then
                    client.Connect(proxyHost, proxyPort) '设置属性ip,port
                Else
                    client.Connect(jhip, jhport)
                End If
            Catch ex As Exception
                Try
                    client.Close()
                Catch ex1 As Exception

                End Try
                client = New TcpClient
                client.LingerState = New LingerOption(True, 3)
                client.ReceiveTimeout = 20000
                client.SendTimeout = 20000
                errtext = "连接错误"
            End Try
            If client.Connected Then Exit For
        Next

        If APPlication_ExitSW Then
            If client.Connected Then client.Close()
            strRetPage = "系统准备退出!"
            _finished = True
            GoTo xxxxccc
        End If

        ' Collects the reply bytes and exposes the text, the header part and the Finish flag read
        ' below.
        Dim replyDecoder As New ClassEncode '解jh
        replyDecoder.url = Url

        If client.Connected Then
            Addmsg("连接成功")
            Dim stream As NetworkStream = client.GetStream()
            Dim srd As Integer = 1
            ' Each Read fills at most 20001 bytes. srd starts at 1 so the receive loop runs at
            ' least once without a proxy; with a proxy, a failed CONNECT read leaves an empty
            ' reply that fails the check below.
            Dim Ret(20000) As Byte '接受缓冲
            ' Through a proxy, a CONNECT tunnel is opened first. Its reply is read once into its
            ' own decoder and accepted on an HTTP 200 status line or "Connection established".
            If proxyEnable Then
                Dim proxyDecoder As New ClassEncode
                ' The tunnel targets Host and jhport, while the TCP connection itself went to
                ' proxyHost and proxyPort.
                Dim connectRequest As String = "CONNECT " + Host + ":" + CStr(jhport) + " HTTP/1.1" + vbCrLf + vbCrLf
                Dim connectBytes() As Byte = encoding.GetBytes(connectRequest)
                Try
                    stream.Write(connectBytes, 0, connectBytes.Length) '发生
                Catch ex As Exception
                    errtext = ex.Source() + "Message : " + ex.Message
                    Addmsg("发送错误")
                    client.Close()
                    client = Nothing
                    _finished = True
                    GoTo xxxxccc
                End Try
                Try
                    srd = stream.Read(Ret, 0, Ret.Length)
                Catch ex2 As Exception
                    srd = 0
                End Try
                If srd > 0 Then
                    proxyDecoder.Add(Ret, srd)
                End If
                strRetPage = proxyDecoder.GetbufString() '自动解码
                If InStr(strRetPage, "HTTP/1.1 200", CompareMethod.Text) <= 0 And InStr(strRetPage, "HTTP/1.0 200", CompareMethod.Text) <= 0 And InStr(strRetPage, "Connection established", CompareMethod.Text) <= 0 Then
                    Addmsg("代理连接失败")
                    client.Close()
                    client = Nothing
                    _finished = True
                    GoTo xxxxccc
                End If
            End If

            Try
                stream.Write(thedata, 0, thedata.Length) '发生
            Catch ex As Exception
                errtext = ex.Source() + "Message : " + ex.Message
                Addmsg("发送错误")
                client.Close()
                client = Nothing
                _finished = True
                GoTo xxxxccc
            End Try
            ' "a##b" gives the entries "a" and "b". Empty entries are skipped by the match below.
            Dim keywordList() As String
            keywordList = Split(KeyWord, "##")
            Dim stCont As Long = 0
            Dim readStart As Date = Now ' 查是超时
            Addmsg("开始接收数据")

            ' Ends when a Read returns 0 or throws, since both leave srd at 0.
            While srd > 0
                If Not client.Connected Then GoTo jssj
                Try
                    srd = stream.Read(Ret, 0, Ret.Length)
                Catch ex2 As Exception
                    srd = 0
                End Try
                If srd > 0 Then
                    replyDecoder.Add(Ret, srd)
                End If
                stCont = stCont + srd
                strRetPage = replyDecoder.GetbufString()
                http_h = replyDecoder.httphead
                ' Keyword and "</html>" matches end the read only once the reply declares chunked
                ' transfer. Otherwise the read ends on replyDecoder.Finish, a closed stream or the 90 s
                ' limit.
                If InStr(strRetPage, "Transfer-Encoding: chunked", CompareMethod.Text) > 0 Then
                    For i As Long = 0 To UBound(keywordList)
                        If InStr(strRetPage, keywordList(i), CompareMethod.Text) > 0 And keywordList(i) <> "" Then
                            GoTo jssj
                        End If
                    Next
                    If InStr(strRetPage, "</html>", CompareMethod.Text) > 0 Then
                        GoTo jssj
                    End If
                End If
                ' Finish is read before the action.asp check sets it. An action.asp reply
                ' therefore ends at the latest after its second read, which may block for up to
                ' the 20 s ReceiveTimeout.
                If replyDecoder.Finish Then GoTo jssj
                If InStr(Url, "/action.asp", CompareMethod.Text) > 0 Then
                    replyDecoder.Finish = True
                End If

                ' readStart is taken after sending, so this limit counts receiving time only, and
                ' a blocked Read can overrun it by up to its 20 s timeout.
                If DateDiff(DateInterval.Second, readStart, Now) > 90 Then '90秒强制退出
                    GoTo jssj
                End If

            End While

jssj:
        Else
            ' errtext is set only if a connection attempt threw.
            strRetPage = "Unable to connect to host" + vbCrLf
        End If

        System.Threading.Thread.Sleep(50) '等待更久

        Try
            client.Close()
        Catch ex As Exception '常很慢

        End Try

        replyDecoder = Nothing
        Addmsg("完成")
        _finished = True
' Early exits jump here after setting _finished themselves, skipping the final close and the
' completion message.
xxxxccc:
        Is_connet = False
    End Sub

    '测试函数
    Private Sub test(ByVal st As String)
        ' Opens a CONNECT tunnel to Host port 80 through a fixed proxy address, then sends st
        ' through it and decodes one reply read. The results stay in locals and are not returned.
        Dim connectRequest As String = "CONNECT " + Host + ":80 HTTP/1.1" + vbCrLf + vbCrLf


        Dim encoding As Encoding = System.Text.Encoding.ASCII
        Dim thedata() As Byte
        '封装命令字符串
        thedata = encoding.GetBytes(connectRequest)
        Dim client As New TcpClient '创建TcpClient实例
        client.LingerState = New LingerOption(True, 3) '立即关闭
        client.ReceiveTimeout = 20000
        client.SendTimeout = 20000
        Try
            client.Connect("10.3.21.251", "808")
        Catch ex As Exception
            Try
                client.Close()
            Catch ex1 As Exception

            End Try
            client = New TcpClient
        End Try
        Dim stream As NetworkStream = client.GetStream()
        Dim srd As Integer = 1
        Try
            stream.Write(thedata, 0, thedata.Length)
        Catch ex As Exception
            client = Nothing
        End Try
        Dim replyDecoder As New ClassEncode '解jh
        Dim Ret(20000) As Byte '接受缓冲
        Dim strRetPage As String
        Dim http_h As String
        Try
            srd = stream.Read(Ret, 0, Ret.Length)
        Catch ex As Exception
            srd = 0
        End Try
        If srd > 0 Then
            replyDecoder.Add(Ret, srd)
        End If
        strRetPage = replyDecoder.GetbufString() '自动解码
        http_h = replyDecoder.httphead

        thedata = encoding.GetBytes(st)
        Try
            stream.Write(thedata, 0, thedata.Length)
        Catch ex As Exception
            client = Nothing
        End Try
' Reads once after st is sent. If that read fails, srd is 0 and the decoder holds only the CONNECT
' reply.
nod1:   Try
            srd = stream.Read(Ret, 0, Ret.Length)
        Catch ex As Exception
            srd = 0
        End Try
        If srd > 0 Then
            replyDecoder.Add(Ret, srd)

        End If
        strRetPage = replyDecoder.GetbufString() '自动解码
        http_h = replyDecoder.httphead
    End Sub

End Class
