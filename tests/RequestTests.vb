''' <summary>
''' Covers the request layer of both programs. tallenix.ClassEncode reassembles a chunked gzip reply
''' fed in pieces, and lanvidex.ChatClass parses page text. The lanvidex socket classes send account
''' requests with their cookies, directly or through a proxy tunnel, and httpRequest answers
''' repeated calls. Replies are built as gb2312 bytes so the decoded text can be compared with the
''' page.
''' </summary>
<Collection("db")>
Public Class RequestTests
    Private Shared gb As Text.Encoding = Text.Encoding.GetEncoding("gb2312")

    <Fact>
    Public Sub ClassEncode_unchunks_unzips_and_decodes_a_reply_fed_in_pieces()
        Dim page As String = "<html>欢迎来到江湖</html>"
        Dim z As New IO.MemoryStream
        ' leaveOpen True keeps z readable after the gzip stream is closed, which flushes the
        ' compressed bytes into it.
        Using g As New IO.Compression.GZipStream(z, IO.Compression.CompressionMode.Compress, True)
            g.Write(gb.GetBytes(page), 0, gb.GetByteCount(page))
        End Using
        Dim body() As Byte = z.ToArray()
        Dim r As New IO.MemoryStream
        Dim head As String = "HTTP/1.1 200 OK" & vbCrLf & "Date: Tue, 15 Dec 2026 06:00:00 GMT" & vbCrLf & "Transfer-Encoding: chunked" & vbCrLf & "Content-Encoding: gzip" & vbCrLf & vbCrLf
        ' head.Length serves as the byte count because the header is all ASCII.
        r.Write(gb.GetBytes(head), 0, head.Length)
        ' The body is split into a 10-byte chunk and the rest, each framed by its hex size and a
        ' CRLF. The closing 0 chunk and blank line make the last 5 bytes.
        For Each part In {body.Take(10).ToArray(), body.Skip(10).ToArray()}
            Dim size() As Byte = gb.GetBytes(Hex(part.Length) & vbCrLf)
            r.Write(size, 0, size.Length) : r.Write(part, 0, part.Length) : r.Write({13, 10}, 0, 2)
        Next
        r.Write(gb.GetBytes("0" & vbCrLf & vbCrLf), 0, 5)
        Dim all() As Byte = r.ToArray()
        Dim c As New tallenix.ClassEncode
        ' Feeding 7 bytes at a time makes chunk headers and the gzip data span calls; Finish must
        ' stay false until the last piece.
        For i As Integer = 0 To all.Length - 1 Step 7
            Assert.False(c.Finish)
            Dim piece() As Byte = all.Skip(i).Take(7).ToArray()
            c.Add(piece, piece.Length)
        Next
        Assert.True(c.Finish)
        ' The result keeps the header text and replaces the body with the unzipped, decoded page.
        Assert.Equal(head & page, c.GetbufString())
    End Sub

    <Fact>
    Public Sub ChatClass_reads_keywords_fail_words_inputs_and_slots()
        TestDb.Fresh()
        Dim chat As New lanvidex.ChatClass
        ' Keywords are split on ## and match regardless of case.
        Assert.True(chat.CheckKeyWords("<a href=chat/JHCHAT.asp>", "index.asp##chat/jhchat.asp##"))
        Assert.False(chat.CheckKeyWords("<html>", "index.asp"))
        lanvidex.PBModule1.ini_r_w("", "test_failwords", lanvidex.PBModule1.OPT_TYPE_NUM.system, "密码错误##已被封", 1)
        Assert.True(chat.CheckErrWords("你的账号已被封", "test_failwords"))
        Assert.False(chat.CheckErrWords("欢迎", "test_failwords"))
        ' $name$ takes the value of the hidden input of that name, in any case; %name% is left as
        ' it is.
        Assert.Equal("r=12&name=%name%&s=12", chat.GetInputValue("<input type=hidden value='12' name=regjm1>", "r=$regjm1$&name=%name%&s=$REGJM1$"))
        ' hua records are split on |; the trailing | leaves an empty third slot, so UBound is 2.
        Dim slots() As String = chat.GetHua("<script>var hua='1,花,10,3|2,草,0,5|';</script>")
        Assert.Equal(2, UBound(slots))
        Assert.Equal("5", Split(slots(1), ",")(3))
    End Sub

    <Fact>
    Public Sub Account_request_goes_out_with_its_cookie_and_comes_back_decoded()
        TestDb.Fresh()
        Dim site As New TestSite("<html>工资已领</html>")
        Try
            Dim win As New lanvidex.UserFrm("测试一", New lanvidex.dispFrm)
            win.UserData.WriteData("cookies", "jhname=a")
            ' The first call takes its cookie from the account row; CF_Cookie then overrides it
            ' for the next request.
            Assert.Contains("工资已领", win.SockExe2("/chat/gz.asp", "POST", "x=1", "http://%host%/chat/jhchat.asp", "", 5))
            Assert.Contains("Cookie: ;jhname=a", site.Requests(0))
            win.CF_Cookie = "jhname=b"
            win.SockExe2("/chat/gz.asp", "GET", "", "", "", 5)
            Assert.Contains("Cookie: ;jhname=b", site.Requests(1))
            Assert.Contains("Host: sjjh.test", site.Requests(1))
            ' A cookie ending in CRLF still gets exactly one blank line before the body.
            win.CF_Cookie = "jhname=c" & vbCrLf
            win.SockExe2("/chat/gz.asp", "POST", "x=1", "", "", 5)
            Assert.EndsWith("jhname=c" & vbCrLf & vbCrLf & "x=1", site.Requests(2))
            ' A far end on a port above 32767, as the site and as a proxy that opens the tunnel first.
            Dim px As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
            px.Start()
            Dim port As Integer = CType(px.LocalEndpoint, Net.IPEndPoint).Port, page As String = "HTTP/1.1 200 OK" & vbCrLf & "Content-Length: 7" & vbCrLf & vbCrLf & "</html>"
            ' The case relies on the system assigning a port above 32767.
            Assert.True(port > 32767)
            ' answer serves one connection on a background thread, reading once before each reply.
            ' Exceptions are swallowed, so a stopped listener ends the thread quietly.
            Dim answer = Sub(replies() As String)
                             Dim t As New Threading.Thread(Sub()
                                                               Try
                                                                   Using c As Net.Sockets.TcpClient = px.AcceptTcpClient()
                                                                       Dim b(8191) As Byte
                                                                       For Each reply As String In replies
                                                                           c.GetStream().Read(b, 0, b.Length)
                                                                           c.GetStream().Write(gb.GetBytes(reply), 0, gb.GetByteCount(reply))
                                                                       Next
                                                                   End Using
                                                               Catch ex As Exception
                                                               End Try
                                                           End Sub)
                             t.IsBackground = True
                             t.Start()
                         End Sub
            answer({page})
            Assert.Equal(page, (New lanvidex.SockExeClass With {.ip = "127.0.0.1", .port = port}).SockExe("/chat/gz.asp", "GET", "", "", "", 5))
            Dim w As New lanvidex.Winsock With {.proxyEnable = True, .proxyHost = "127.0.0.1", .proxyPort = port, .Url = "/chat/gz.asp"}
            ' Through the proxy, the client first gets the established line, then sends the page
            ' request on the same connection.
            answer({"HTTP/1.0 200 Connection established" & vbCrLf & vbCrLf, page})
            w.SockExe()
            Assert.Equal(page, w.strRetPage)
            px.Stop()
        Finally
            site.Close()
        End Try
    End Sub

    <Fact>
    Public Sub HttpRequest_answers_each_of_several_requests()
        Dim site As New TestSite("<html>ok</html>")
        Dim got As New List(Of String)
        ' Three httpRequest calls in a row run on a background thread; the test waits until all
        ' three have answered and checks the last.
        Dim th As New Threading.Thread(Sub()
                                           Try
                                               For i As Integer = 1 To 3
                                                   got.Add(lanvidex.PBModule1.httpRequest("http://127.0.0.1:" & lanvidex.PBModule1.JH_Data.port & "/a.asp"))
                                               Next
                                           Catch ex As Exception
                                           End Try
                                       End Sub)
        th.IsBackground = True
        th.Start()
        Try
            Assert.True(WaitFor(Function() got.Count = 3, 10))
            Assert.Equal("<html>ok</html>", got(2))
        Finally
            site.Close()
        End Try
    End Sub
End Class
