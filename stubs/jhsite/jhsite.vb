' Stands in for the game's web site: a plain HTTP server on 127.0.0.1 that answers the pages the
' two programs read, in the shape they cut values from. No game rules are played out; the only
' state is the chat lines it was sent and the names of the players who came, kept in memory.
' Start: LANG=zh_CN.GBK mono bin/jhsite.exe [port]   (port defaults to 8088, the sjjh_port setting)
Module jhsite

    Private gb As Encoding = Encoding.GetEncoding("gb2312")
    Private latin As Encoding = Encoding.GetEncoding(28591)
    Private lk As New Object
    ' Each kept line is its eight record fields: say colour, word colour, type, sender, verb,
    ' target, text, private flag.
    Private says As New List(Of String())
    ' How many kept lines each cookie has already been given by xajhttnew.asp.
    Private seen As New Dictionary(Of String, Integer)
    Private rooms() As String = {"江湖大厅", "泡点专区"}
    ' The players online: the names in the cookies that came, in the order they first came.
    Private online As New List(Of String)
    Private rnd As New Random

    Sub Main(ByVal args() As String)
        Dim port As Integer = 8088
        If args.Length > 0 Then port = CInt(args(0))
        Console.OutputEncoding = New UTF8Encoding(False)
        Dim lis As New TcpListener(IPAddress.Loopback, port)
        lis.Start()
        Log("jhsite listening on 127.0.0.1:" & port)
        Do
            Dim c As TcpClient = lis.AcceptTcpClient()
            Dim t As New Thread(AddressOf Serve)
            t.IsBackground = True
            t.Start(c)
        Loop
    End Sub

    Sub Log(ByVal s As String)
        SyncLock lk
            Console.WriteLine(s)
            Console.Out.Flush()
        End SyncLock
    End Sub

    Sub Serve(ByVal o As Object)
        Dim c As TcpClient = o
        Try
            c.ReceiveTimeout = 5000
            Dim ns As NetworkStream = c.GetStream()
            Dim buf As New MemoryStream
            Dim rb(8191) As Byte
            Dim hend As Integer = -1
            Do While hend < 0
                Dim n As Integer = ns.Read(rb, 0, rb.Length)
                If n <= 0 Then Exit Sub
                buf.Write(rb, 0, n)
                hend = InStr(latin.GetString(buf.ToArray()), vbCrLf & vbCrLf) - 1
            Loop
            Dim all As String = latin.GetString(buf.ToArray())
            Dim lines() As String = Split(Left(all, hend), vbCrLf)
            Dim reqline() As String = Split(lines(0), " ")
            Dim method As String = UCase(reqline(0))
            Dim target As String = IIf(reqline.Length > 1, reqline(1), "/")
            Dim cookie As String = "", clen As Integer = 0
            For Each l As String In lines
                Dim p As Integer = InStr(l, ":")
                If p > 0 Then
                    Dim hn As String = LCase(Trim(Left(l, p - 1)))
                    If hn = "cookie" Then cookie = Trim(Mid(l, p + 1))
                    If hn = "content-length" Then clen = Val(Mid(l, p + 1))
                End If
            Next
            ' The programs can send an extra blank line after the headers; the body is what follows it.
            Dim bstart As Integer = hend + 4
            Do While clen > 0
                Do While bstart < all.Length AndAlso (all(bstart) = vbCr OrElse all(bstart) = vbLf)
                    bstart += 1
                Loop
                If all.Length - bstart >= clen Then Exit Do
                Dim n As Integer = ns.Read(rb, 0, rb.Length)
                If n <= 0 Then Exit Do
                buf.Write(rb, 0, n)
                all = latin.GetString(buf.ToArray())
            Loop
            Dim body As String = ""
            If clen > 0 And bstart < all.Length Then body = Mid(all, bstart + 1, clen)

            Dim path As String = target, query As String = ""
            If InStr(target, "?") > 0 Then
                path = Left(target, InStr(target, "?") - 1)
                query = Mid(target, InStr(target, "?") + 1)
            End If
            SyncLock lk
                If Who(cookie) <> "游客" And Not online.Contains(Who(cookie)) Then online.Add(Who(cookie))
            End SyncLock
            Log(Format(Now, "HH:mm:ss") & " " & method & " " & target & " | Cookie: " & cookie & " | Body: " & body)
            If InStr(query & body, "%") > 0 Then Log("    decoded: " & UrlDecode(query & " " & body))

            Dim extra As String = ""
            Dim page As String = Answer(LCase(path), ParseForm(query & "&" & body), cookie, extra)
            Dim pb() As Byte = gb.GetBytes(page)
            Dim head As String = "HTTP/1.1 200 OK" & vbCrLf & _
                "Date: " & DateTime.UtcNow.ToString("r") & vbCrLf & _
                "Server: jhsite" & vbCrLf & _
                "Content-Type: text/html; charset=gb2312" & vbCrLf & _
                "Content-Length: " & pb.Length & vbCrLf & _
                extra & "Connection: close" & vbCrLf & vbCrLf
            Dim hb() As Byte = latin.GetBytes(head)
            ns.Write(hb, 0, hb.Length)
            ns.Write(pb, 0, pb.Length)
            ns.Flush()
        Catch ex As Exception
            Log("error: " & ex.Message)
        Finally
            c.Close()
        End Try
    End Sub

    Function Answer(ByVal path As String, ByVal f As Dictionary(Of String, String), ByVal cookie As String, ByRef extra As String) As String
        Select Case path
            Case "/index.asp"
                Dim jm As Integer
                SyncLock lk
                    jm = rnd.Next(100000, 999999)
                End SyncLock
                ' The default login check template fills $regjm1$ from this input.
                Return "<html><head><title>江湖</title></head><body>" & vbCrLf & _
                    "<form name=login method=post action=check.asp>" & vbCrLf & _
                    "<input type=hidden name=regjm1 value=" & jm & ">" & vbCrLf & _
                    "<input type=text name=name><input type=password name=pass>" & vbCrLf & _
                    "</form></body></html>"
            Case "/check.asp"
                Dim name As String = Trim(Fld(f, "name"))
                ' Only an empty name or password is refused here: any other password is taken and
                ' the name alone goes into the cookie, where the real login compares the password
                ' with the account's.
                If name = "" Or Trim(Fld(f, "pass")) = "" Then
                    Return "<html><body><script>alert('请输入名字和密码');history.back();</script></body></html>"
                End If
                extra = "Set-Cookie: jhname=" & UrlEncode(name) & "; path=/" & vbCrLf
                Return "<html><head><script>top.location.href='chat/jhchat.asp';</script></head><body></body></html>"
            Case "/chat/jhchat.asp"
                Return "<html><head><title>" & Who(cookie) & "</title></head>" & vbCrLf & _
                    "<frameset rows=*,100 border=0><frame name=msg1 src=about:blank>" & _
                    "<frame name=talk src=talk1.asp></frameset></html>"
            Case "/chat/zhuangt.asp"
                Return Zhuangt()
            Case "/chat/zt.asp"
                ' The values of zhuangt.asp, in the script block the status panel cuts them from.
                Return "<html><body><script Language=Javascript>var jh_tl,jh_tlj,jh_nl,jh_nlj,jh_wg,jh_wgj,jh_fy,jh_fyj,jh_gj,jh_gjj;" & _
                    "jh_tl=500;jh_tlj=600;jh_nl=800;jh_nlj=1000;jh_wg=120;jh_wgj=200;jh_fy=40;jh_fyj=100;jh_gj=30;jh_gjj=100;</script></body></html>"
            Case "/chat/online.asp"
                Dim s As New StringBuilder("<html><body>" & vbCrLf)
                SyncLock lk
                    For Each n As String In online
                        s.Append("<a href=javascript:{parent.sw('(" & JsEsc(n) & ")')}>" & n & "</a><br>" & vbCrLf)
                    Next
                End SyncLock
                Return s.ToString() & "</body></html>"
            Case "/garden/hua.asp", "/pig/hua.asp", "/yao/hua.asp"
                Return Farm(path, f)
            Case "/chat/talk1.asp"
                Return ChatPost(f, cookie)
            Case "/chat/xajhttnew.asp"
                Return TTnew(cookie)
            Case "/chat/selectchatroom.asp"
                Dim s As New StringBuilder("<html><body><select name='chatroom'>" & vbCrLf)
                For i As Integer = 0 To rooms.Length - 1
                    s.Append("<option value='" & i & "' selected>" & rooms(i) & "</option>" & vbCrLf)
                Next
                Return s.ToString() & "</select></body></html>"
            Case "/chat/changeroom.asp"
                Return "<html><body><script>parent.talk.document.af.a1.value='" & Val(Fld(f, "roomsn")) & "';</script>" & _
                    "欢迎进入" & Fld(f, "chatroomname") & "</body></html>"
        End Select
        ' Any other path gets an empty page with status 200 OK, where a web server that lacks the
        ' page answers 404 Not Found.
        Return "<html><body></body></html>"
    End Function

    ' Each value sits right after its label, in the cells Get_Str_html and GetSUBBstring cut it from.
    Function Zhuangt() As String
        ' Every request gets the same fixed values, whatever the player did, where the real status
        ' page shows the player's current values.
        Dim r As String = "<TR><TD>{0}</TD>{1}</TR>" & vbCrLf
        Dim c1 As String = "<TD align=middle bgColor=#644e49><font color=#ffcc00>{0}</font></TD>"
        Dim s As New StringBuilder("<HTML><HEAD><TITLE>状态</TITLE></HEAD><BODY><TABLE>" & vbCrLf)
        s.AppendFormat(r, "体力", "<TD align=middle width=100><FONT color=#ffcc00>500</FONT>/<FONT color=#ffcc00>600</FONT></TD>")
        s.AppendFormat(r, "内力", "<TD align=middle width=117><FONT color=#ffcc00>800</FONT>/<FONT color=#ffcc00>1000</FONT> </TD>")
        s.AppendFormat(r, "银两", "<TD align=middle width=117 bgColor=#644e49><font color=#ffcc00>12345</font></TD>")
        s.AppendFormat(r, "存款", "<TD align=middle width=141 bgColor=#644e49><font color=#ffcc00>50000</font></TD>")
        s.AppendFormat(r, "金币", "<TD align=middle width=117 bgColor=#644e49><FONT color=#ffcc00>30</font></TD>")
        s.AppendFormat(r, "武功", "<TD align=middle width=100><FONT color=#ffcc00>120</FONT>/<FONT color=#ffcc00>200</FONT></TD>")
        s.AppendFormat(r, "职业", "<TD align=middle width=141 bgColor=#644e49><font color=#ffcc00>游侠</font></TD>")
        s.AppendFormat(r, "道德", String.Format(c1, "100"))
        s.AppendFormat(r, "魅力", String.Format(c1, "50"))
        s.AppendFormat(r, "门派", "<TD align=middle bgColor=#644e49><FONT color=#ffcc00>武当</FONT></TD>")
        s.AppendFormat(r, "杀人", "<TD align=middle bgColor=#644e49><FONT color=#ffcc00>0</FONT></TD>")
        s.AppendFormat(r, "宝物", String.Format(c1, "无"))
        s.Append("<TR><TD colspan=2><font color=#ffffff><FONT color=#ffcc00>状态攻击：30/100</FONT></font></TD></TR>" & vbCrLf)
        s.Append("<TR><TD colspan=2><font color=#ffffff><FONT color=#ffcc00>状态防御：40/100</FONT></font></TD></TR>" & vbCrLf)
        Return s.ToString() & "</TABLE>版权所有：江湖</BODY></HTML>"
    End Function

    ' The garden, pig and herb pages: 25 slots in the script variable hua, each "id,name,growth,actid"
    ' with "|" after it (the first ripe, two asking for an action), then the seeds in store. An
    ' action posted (actid other than -1) is logged and answered with the page.
    Function Farm(ByVal path As String, ByVal f As Dictionary(Of String, String)) As String
        Dim act As String = Fld(f, "actid")
        ' A posted action is only logged: the slots and the seed count below come out the same on
        ' every request, where on the real site an action changes the garden.
        If act <> "" And act <> "-1" Then Log("    " & path & ": action " & act & " on slot " & Fld(f, "flowerid") & " accepted")
        Dim names() As String = Split(IIf(path = "/pig/hua.asp", "黑猪,白猪,花猪", IIf(path = "/yao/hua.asp", "人参,灵芝,雪莲", "玫瑰,牡丹,兰花")), ",")
        Dim growth() As Integer = {100, 60, 30}, acts() As Integer = {0, 2, 5}
        Dim s As New StringBuilder("<html><body><script>var hua='")
        For i As Integer = 0 To 24
            If i < 3 Then s.Append(i & "," & names(i) & "," & growth(i) & "," & acts(i) & "|") Else s.Append(i & ",,0,0|")
        Next
        Return s.ToString() & "';</script>" & vbCrLf & "种子：20粒" & vbCrLf & _
            "<form method=post><input type=hidden name=actid value=-1><input type=hidden name=flowerid value=-1></form></body></html>"
    End Function

    ' Keeps the posted line and answers it as one parent.sh record.
    Function ChatPost(ByVal f As Dictionary(Of String, String), ByVal cookie As String) As String
        Dim text As String = Fld(f, "sy")
        If Trim(text) = "" Then Return "<html><body></body></html>"
        Dim towho As String = Fld(f, "towho")
        If towho = "" Then towho = "大家"
        Dim verb As String = Fld(f, "addsays")
        If verb = "" Then verb = "对"
        Dim rec() As String = {Fld(f, "saycolor"), Fld(f, "wordcolor"), "正常", Who(cookie), verb, towho, text, "0"}
        SyncLock lk
            says.Add(rec)
        End SyncLock
        Dim q(6) As String
        For i As Integer = 0 To 6
            q(i) = JsEsc(rec(i))
        Next
        Return "<html><body><script>parent.sh(""" & Join(q, """,""") & """," & rec(7) & ");</script></body></html>"
    End Function

    ' Gives the lines this cookie has not had yet, as <JH><A>…</A>…<H>…</H></JH> records.
    Function TTnew(ByVal cookie As String) As String
        Dim s As New StringBuilder
        Dim tags As String = "ABCDEFGH"
        SyncLock lk
            Dim from As Integer = 0
            seen.TryGetValue(cookie, from)
            For i As Integer = from To says.Count - 1
                s.Append("<JH>")
                For k As Integer = 0 To 7
                    Dim v As String = JsEsc(says(i)(k)).Replace("<", "≤").Replace(">", "≥").Replace("&", "∮")
                    s.Append("<" & tags(k) & ">" & v & "</" & tags(k) & ">")
                Next
                s.Append("</JH>" & vbCrLf)
            Next
            seen(cookie) = says.Count
        End SyncLock
        Return s.ToString()
    End Function

    Function JsEsc(ByVal s As String) As String
        Return s.Replace("""", "\""").Replace("'", "\'")
    End Function

    ' The player's name, from the cookie check.asp set.
    Function Who(ByVal cookie As String) As String
        For Each p As String In Split(cookie, ";")
            If LCase(Trim(p)).StartsWith("jhname=") Then Return UrlDecode(Mid(Trim(p), 8))
        Next
        Return "游客"
    End Function

    Function Fld(ByVal f As Dictionary(Of String, String), ByVal k As String) As String
        Dim v As String = ""
        If f.TryGetValue(k, v) Then Return v
        Return ""
    End Function

    Function ParseForm(ByVal s As String) As Dictionary(Of String, String)
        Dim f As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
        Dim utf As Boolean = InStr(s, "charset=utf-8", CompareMethod.Text) > 0
        For Each p As String In Split(s, "&")
            Dim e As Integer = InStr(p, "=")
            If e > 1 Then f(UrlDecode(Left(p, e - 1))) = UrlDecode(Mid(p, e + 1), utf)
        Next
        Return f
    End Function

    ' %XX pairs are bytes of GB2312 text (UTF-8 when the form says charset=utf-8), %uXXXX is one
    ' character as JavaScript's escape writes it, + is a space.
    Function UrlDecode(ByVal s As String, Optional ByVal utf As Boolean = False) As String
        Dim enc As Encoding = IIf(utf, Encoding.UTF8, gb)
        Dim r As New StringBuilder, b As New List(Of Byte)
        Dim i As Integer = 0
        Do While i < s.Length
            Dim ch As Char = s(i)
            If ch = "%"c AndAlso i + 5 < s.Length AndAlso (s(i + 1) = "u"c Or s(i + 1) = "U"c) AndAlso IsHex(s.Substring(i + 2, 4)) Then
                r.Append(enc.GetString(b.ToArray())) : b.Clear()
                r.Append(ChrW(Convert.ToInt32(s.Substring(i + 2, 4), 16)))
                i += 6
            ElseIf ch = "%"c AndAlso i + 2 < s.Length AndAlso IsHex(s.Substring(i + 1, 2)) Then
                b.Add(Convert.ToByte(s.Substring(i + 1, 2), 16))
                i += 3
            Else
                b.AddRange(enc.GetBytes(IIf(ch = "+"c, " ", ch.ToString())))
                i += 1
            End If
        Loop
        r.Append(enc.GetString(b.ToArray()))
        Return r.ToString()
    End Function

    Function IsHex(ByVal s As String) As Boolean
        For Each ch As Char In s
            If Not Uri.IsHexDigit(ch) Then Return False
        Next
        Return True
    End Function

    Function UrlEncode(ByVal s As String) As String
        Dim r As New StringBuilder
        For Each b As Byte In gb.GetBytes(s)
            If (b >= 48 And b <= 57) Or (b >= 65 And b <= 90) Or (b >= 97 And b <= 122) Then r.Append(ChrW(b)) Else r.Append("%" & b.ToString("X2"))
        Next
        Return r.ToString()
    End Function

End Module
