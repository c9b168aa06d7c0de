' What the tests share: a page server on 127.0.0.1 that both programs are pointed at, and a hand
' that closes the message boxes the code shows.
Public Class TestSite
    Public Requests As New List(Of String)
    Public ReadOnly Pages As New Dictionary(Of String, String)
    Private listener As Net.Sockets.TcpListener
    Private gb As Text.Encoding = Text.Encoding.GetEncoding("gb2312")

    ''' <summary>Answers a path with its page in Pages, else with body; the programs' host, ip, port and request pool point here.</summary>
    Public Sub New(Optional ByVal body As String = "</html>")
        ' The programs keep the port in a Short, so it is taken below 32768.
        Dim port As Short = 20000
        Do
            Try
                listener = New Net.Sockets.TcpListener(Net.IPAddress.Loopback, port)
                listener.Start()
                Exit Do
            Catch ex As Net.Sockets.SocketException
                port += 1
            End Try
        Loop
        lanvidex.PBModule1.JH_Data.host = "sjjh.test" : lanvidex.PBModule1.JH_Data.ip = "127.0.0.1" : lanvidex.PBModule1.JH_Data.port = port
        tallenix.PublicModule.JH_Data.host = "sjjh.test" : tallenix.PublicModule.JH_Data.ip = "127.0.0.1" : tallenix.PublicModule.JH_Data.port = port
        lanvidex.PBModule1.SockCont.Lock = New Object : lanvidex.PBModule1.SockCont.SockcontMax = 10
        ' A main window closed by an earlier test has told every request to stop.
        lanvidex.PBModule1.APPlication_ExitSW = False
        tallenix.PublicModule.SockCont.Lock = New Object : tallenix.PublicModule.SockCont.SockcontMax = 10
        Dim th As New Threading.Thread(AddressOf Serve)
        th.IsBackground = True
        th.Start(body)
    End Sub

    Private Sub Serve(ByVal body As Object)
        Try
            Do
                Using c As Net.Sockets.TcpClient = listener.AcceptTcpClient()
                    Dim s As Net.Sockets.NetworkStream = c.GetStream()
                    Dim got As New IO.MemoryStream, buf(8191) As Byte, req As String = ""
                    s.ReadTimeout = 2000
                    Do
                        Dim n As Integer = s.Read(buf, 0, buf.Length)
                        If n <= 0 Then Exit Do
                        got.Write(buf, 0, n)
                        req = gb.GetString(got.ToArray())
                        Dim he As Integer = req.IndexOf(vbCrLf & vbCrLf)
                        Dim m As Text.RegularExpressions.Match = Text.RegularExpressions.Regex.Match(req, "Content-Length: (\d+)")
                        If he >= 0 AndAlso (Not m.Success OrElse got.Length >= he + 4 + CInt(m.Groups(1).Value)) Then Exit Do
                    Loop
                    Dim page As String = body
                    SyncLock Requests
                        Requests.Add(req)
                        Dim path As String = Split(Split(req, " ")(1), "?")(0)
                        If Pages.ContainsKey(path) Then page = Pages(path)
                    End SyncLock
                    Dim b() As Byte = gb.GetBytes(page)
                    Dim head() As Byte = gb.GetBytes("HTTP/1.1 200 OK" & vbCrLf & "Date: " & Date.UtcNow.ToString("r") & vbCrLf & "Content-Type: text/html; charset=gb2312" & vbCrLf & "Content-Length: " & b.Length & vbCrLf & "Connection: close" & vbCrLf & vbCrLf)
                    s.Write(head, 0, head.Length)
                    s.Write(b, 0, b.Length)
                End Using
            Loop
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>Method and path of each request, e.g. "POST /chat/talk1.asp", once count requests have come (or 15 s have passed).</summary>
    Public Function Lines(ByVal count As Integer) As List(Of String)
        WaitFor(Function() Requests.Count >= count)
        Dim l As New List(Of String)
        SyncLock Requests
            For Each r As String In Requests
                l.Add(Split(r, " ")(0) & " " & Split(Split(r, " ")(1), "?")(0))
            Next
        End SyncLock
        Return l
    End Function

    Public Sub Close()
        listener.Stop()
    End Sub
End Class

Module TestUi
    ''' <summary>Runs act; a message box it shows is closed, and its text returned ("" when none was shown).</summary>
    Public Function MsgBoxOf(ByVal act As Action) As String
        Dim text As String = "", done As Boolean = False
        Dim th As New Threading.Thread(Sub()
                                           Do Until done
                                               Threading.Thread.Sleep(100)
                                               Try
                                                   For Each f As Form In Application.OpenForms.Cast(Of Form).ToArray()
                                                       If f.GetType().Name = "MessageBoxForm" Then
                                                           text = f.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(f)
                                                           f.Invoke(New Action(AddressOf f.Close))
                                                       End If
                                                   Next
                                               Catch ex As Exception
                                               End Try
                                           Loop
                                       End Sub)
        th.Start()
        act()
        done = True
        th.Join()
        Return text
    End Function

    ''' <summary>Pumps the window messages until cond holds or seconds pass.</summary>
    Public Function WaitFor(ByVal cond As Func(Of Boolean), Optional ByVal seconds As Integer = 15) As Boolean
        Dim t As Date = Now.AddSeconds(seconds)
        Do Until cond() Or Now > t
            Application.DoEvents()
            Threading.Thread.Sleep(50)
        Loop
        Return cond()
    End Function
End Module
