' Builds a raw HTTP/1.1 request as text from its fields, sends it over a TcpClient to jhip and
' jhport, and collects the reply in strRetPage. Callers set Url, method, InputData, ReFerer,
' cookies and KeyWord, then call SockExe, which limits how many requests run at once through the
' shared counters in SockCont before calling SockExe2. Url, cookies and ReFerer are rewritten in
' place during a call. Received bytes go to ClassEncode, and its decoded text and header are
' copied out after every read.
Imports System
Imports System.Net
Imports System.Text
Imports System.Threading
Imports System.Windows.Forms
Imports System.Data
Public Class Winsock
    Friend Url As String = ""
    Friend method As String = ""
    Friend InputData As String = ""
    Friend ReFerer As String = ""
    Friend KeyWord As String = ""
    Friend cookies As String = ""
    Friend strRetPage As String = ""
    Friend errtext As String = ""
    Friend timeout As Short = 5
    ''' <summary>
    ''' When False, SockExe goes straight on without waiting for a free slot.
    ''' </summary>
    Friend wait As Boolean = True
    Friend jhport As Integer = 80
    Friend jhip As String = JH_Data.ip
    Friend Host As String = JH_Data.host
    Friend http_h As String = ""

    Friend IS_IMG As Boolean = False
    '//头定义
    Const H_A As String = "Accept: image/gif, image/x-xbitmap, image/jpeg, image/pjpeg, application/x-shockwave-flash, application/xaml+xml, application/x-ms-xbap, application/x-ms-application, application/vnd.ms-excel, application/vnd.ms-powerpoint, application/msword, */*" & vbCrLf
    Const H_G As String = "Accept-Language: zh-cn" & vbCrLf
    Const H_type As String = "Content-Type: application/x-www-form-urlencoded" & vbCrLf
    Const H_encode As String = "Accept-Encoding: gzip, deflate" & vbCrLf
    Const H_user As String = "User-Agent: Mozilla/4.0 (compatible; MSIE 7.0; Windows NT 5.2; .NET CLR 1.1.4322; .NET4.0C; .NET4.0E; .NET CLR 2.0.50727)" & vbCrLf
    Const H_C As String = "Connection: Keep-Alive" & vbCrLf
    Const H_Cache As String = "Cache-Control: no-cache" & vbCrLf

    Const TestSw = 1
    ''' <summary>
    ''' Status hooks with empty bodies; calls to them have no effect.
    ''' </summary>
    Sub Addmsg(ByVal msg As String)
    End Sub
    Sub Add_Text(ByVal msg As String)
    End Sub

    Public Sub SockExe()

        ' Wiat counts threads waiting for a slot. SyncLock throws when SockCont.Lock is Nothing,
        ' and the catch then creates the lock object.
        Try
            SyncLock (SockCont.Lock)
                SockCont.Wiat = SockCont.Wiat + 1
            End SyncLock
        Catch ex As Exception
            SockCont.Lock = New Object
        End Try

recheck:
        ' At most about 10 requests are in flight; others wait in 50 ms steps. A ttnew.asp request
        ' gives up rather than queue, leaving strRetPage as it was.
        While SockCont.sockCont > 10
            If Not wait Then Exit While
            If InStr(Url, "ttnew.asp", CompareMethod.Text) > 0 Then
                SyncLock (SockCont.Lock)
                    SockCont.Wiat = SockCont.Wiat - 1
                End SyncLock
                Exit Sub
            End If
            System.Threading.Thread.Sleep(50)
            Addmsg("等待连接")
        End While
        SyncLock (SockCont.Lock)
            ' Checked again under the lock, so threads leaving the wait together cannot all pass.
            If SockCont.sockCont > 10 And wait Then GoTo recheck
            ' The waiter moves from Wiat to the active count sockCont in one locked step.
            SockCont.Wiat = SockCont.Wiat - 1
            SockCont.sockCont = SockCont.sockCont + 1
        End SyncLock
        SockExe2()
        ' Early exits inside SockExe2 return normally, so the slot is released after them as well.
        SyncLock (SockCont.Lock)
            SockCont.sockCont = SockCont.sockCont - 1
        End SyncLock
    End Sub

    Sub SockExe2()
        Dim Buf As Byte()
        Dim encode As System.Text.Encoding
        ' An empty cookie string becomes a lone CRLF, which ends the header block.
        If cookies = "" Then
            cookies = vbCrLf
        Else
            If InStr(cookies, "Cookie:") <= 0 Then cookies = "Cookie: " & cookies
            ' The ini_r_w value plus ";" is put before the existing cookies, e.g. "a=1" becomes
            ' "Cookie: " + that value + ";a=1", and any doubled ";" is collapsed.
            Dim regjm As String = ini_r_w("", "sys_regjm", "", "", 0) & ";"
            cookies = Replace(cookies, "Cookie: ", "Cookie: " & regjm, , , CompareMethod.Text)
            cookies = Replace(cookies, ";;", ";", , , CompareMethod.Text)
            ' A CRLF closes the Cookie line unless it already ends with one; the last CRLF closes
            ' the header block.
            If Not Mid(cookies, Len(cookies) - 1, 2) = vbCrLf Then cookies = cookies & vbCrLf
            cookies = cookies & vbCrLf
        End If
        Dim HostLine As String = "Host: " & Me.Host & vbCrLf
        method = UCase(method)
        If method <> "POST" Then method = "GET"
        ' %host% in the referer is replaced by the Host field.
        ReFerer = Replace(ReFerer, "%host%", Host)
        If ReFerer <> "" Then
            If InStr(ReFerer, "Referer:", CompareMethod.Text) > 0 Then
                ReFerer = ReFerer & vbCrLf
            Else
                ReFerer = "Referer: " & ReFerer & vbCrLf
            End If
        End If
        ReFerer = Replace(ReFerer, "%host%", Host, , , CompareMethod.Text)
        Dim WebSite As String = ""
        Dim headers As String = ""
        ' For GET, form data is carried as the query string; for POST it becomes the body.
        If InputData <> "" And method = "GET" Then Url = Url & "?" & InputData
        ' From here Url holds the whole request line, which the action.asp check below searches.
        Url = method & " " & Url & " HTTP/1.1" & vbCrLf
        '//http基本头
        If method = "POST" Then
            ' ASCII encoding turns each character into one byte, so Len(InputData) equals the
            ' body's byte count; the body follows the blank line that ends cookies.
            headers = H_A & ReFerer & H_G & H_type & H_encode & H_user & HostLine & "Content-Length: " & Len(InputData) & vbCrLf & H_C & H_Cache & cookies & InputData
        Else
            headers = H_A & ReFerer & H_G & H_encode & H_user & HostLine & H_C & cookies
        End If

        WebSite = Url & headers
        encode = System.Text.Encoding.ASCII
        Buf = encode.GetBytes(WebSite)

        Dim st As DateTime = Now()

        Dim sock As New System.Net.Sockets.TcpClient()

        ' Linger keeps the socket up to 10 s on close; read and send each give up after 20 s.
        sock.LingerState = New System.Net.Sockets.LingerOption(True, 10)
        sock.ReceiveTimeout = 20000
        sock.SendTimeout = 20000

        If timeout < 2 Then timeout = 2
        Try
            ' Callers receive a failed connect as this fixed text in strRetPage.
            sock.Connect(jhip, jhport)
        Catch
            sock.Close()
            Addmsg("连接错误")
            Me.strRetPage = "Unable to connect to host" & vbCrLf
            Exit Sub
        End Try
        Dim C_encode As New ClassEncode
        C_encode.IS_IMG = IS_IMG

        If sock.Connected Then
            Addmsg("连接成功")

            Dim ns As System.Net.Sockets.NetworkStream = sock.GetStream()

            Try
                ns.Write(Buf, 0, Buf.Length)
            Catch ex As Exception
                Me.errtext = ex.Source & "Message : " & ex.Message
                Addmsg("发送错误")
                sock.Close()
                sock = Nothing
                Exit Sub
            End Try
            Dim nCount As Int64 = 0
            Dim nRead As Int64 = 1
            Dim nCha As Integer = 0
            Dim webtext As String = ""
            ' KeyWord holds markers separated by "##"; empty markers are skipped below.
            Dim keywords() As String = Split(KeyWord, "##")
            Dim lngDownSize As Int64 = 0
            Dim lngDownSize_s As Int64 = 0
            Dim ttt As DateTime = Now()
            Dim RecvBuf(2000) As Byte
            Dim sstr As String = ""
            Dim sntmp As Int64 = 1
            Addmsg("开始接收数据")
            While nRead > 0
                If Not sock.Connected() Then
                    Addmsg("TcpSock被关闭")
                    Exit While
                End If

                Try
                    ' A read error is handled as end of stream.
                    nRead = ns.Read(RecvBuf, 0, 1024)
                Catch
                    nRead = 0
                End Try

                If nRead > 0 Then
                    C_encode.Add(RecvBuf, nRead)
                Else
                    Exit While
                End If
                lngDownSize = lngDownSize + nRead
                ' strRetPage is refreshed after every read, so the keyword check sees the text
                ' received so far.
                Me.strRetPage = C_encode.GetbufString
                Me.http_h = C_encode.httphead
                ''读取属于自己的数据!
                If InStr(Url, "/action.asp", CompareMethod.Text) > 0 Then C_encode.Finish = True
                ' For a chunked reply, reading stops as soon as any marker appears; otherwise it
                ' goes on until ClassEncode reports Finish or the stream ends.
                If InStr(strRetPage, "Transfer-Encoding: chunked", CompareMethod.Text) > 0 Then
                    If C_encode.Finish Then Exit While
                    For k As Int64 = 0 To UBound(keywords)
                        If InStr(strRetPage, keywords(k), CompareMethod.Text) > 0 And keywords(k) <> "" Then
                            Exit While
                        End If
                    Next
                End If
                If C_encode.Finish Then
                    Exit While
                End If


            End While
        Else
            Me.strRetPage = "Unable to connect to host" & vbCrLf
        End If
        sock.Close()
        C_encode = Nothing
        Addmsg("完成")
        sock = Nothing
        Exit Sub
    End Sub

End Class
