Imports System.Threading

Partial Public Class UserFrm
    Public jhclient As JhClient
    Public CF_Cookie As String = ""

    Public Delegate Sub setListView1Dele(ByVal lis As scheduleEvent.RemainingObj())

    ''' <summary>
    ''' The window of the account name: its row's password and data, its script, and its work
    ''' thread (Time_Run), which starts at once and works while the account is online.
    ''' </summary>
    Public Sub New(ByVal name As String, ByVal disp As dispFrm)
        InitializeComponent()
        AddHandler UserSayControlss.TextBoxSay.KeyDown, AddressOf TextBoxSay_KeyDown
        Text = "我爱江湖用户交互--" & name
        DispFrmWh = disp
        OL.name = name
        OL.TextMsg = ""
        OL.Say_timeout_lock = New Object
        OL.Says_show = True
        lastTalkTimeLock = New Object
        lastTalkTime = Now.AddSeconds(-3)
        UserData = New UserClass
        UserData.Fuser = Me
        UserData.Load_userdata(name)
        OL.pass = UserData.ReadData("jh_pass")
        Script = New WorkClass
        Script.winChat = Me
        Script._Load()
        schedule = New scheduleEvent
        schedule.win = Me
        interval1 = New IntervalCls
        JHPKCX = New JHAUTOPKClass
        JHPKCX.userForm = Me
        JHPKCX.Start()
        CheckBox7.Checked = ini_r_w("", name & "_zhonghuasw", OPT_TYPE_NUM.user, "", 0) = "true"
        BworkThread = New Thread(AddressOf Time_Run)
        BworkThread.IsBackground = True
        BworkThread.Start()
    End Sub

    ' The log kept while the window was not up is shown when it comes up.
    Private Sub UserFrm_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        Msg_RichText.Text = OL.TextMsg
        Me_is_load = True
    End Sub

    ' dispFrm keeps every account's window and shows it again, so closing it only hides it.
    Private Sub UserFrm_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles Me.FormClosing
        If e.CloseReason = CloseReason.UserClosing Then
            e.Cancel = True
            Hide()
        End If
    End Sub

    Public Function GetINI(ByVal key As String, ByVal defaul As String) As String
        GetINI = ini_r_w("", key, OPT_TYPE_NUM.system, "", 0)
        If GetINI = "" Then GetINI = defaul
    End Function

    Public Function SockExe2(ByVal Url As String, ByVal method As String, ByVal InputData As String, ByVal ReFerer As String, ByVal keywords As String, ByVal timeout As Short) As String
        Dim sock As New Winsock
        sock.cookies = IIf(CF_Cookie <> "", CF_Cookie, UserData.ReadData("cookies"))
        sock.ReFerer = ReFerer : sock.method = method : sock.InputData = InputData
        sock.Url = Url : sock.KeyWord = keywords : sock.timeout = timeout
        sock.jhip = JH_Data.ip : sock.jhport = JH_Data.port : sock.Host = JH_Data.host : sock.userfrmwh = Me
        sock.SockExe()
        Return sock.strRetPage
    End Function

    ''' <summary>
    ''' Reads the status page into JhZt. True only when the page came whole ("&lt;/HTML&gt;");
    ''' otherwise JhZt keeps its values.
    ''' </summary>
    Public Function Get_zt() As Boolean
        Get_zt = False
        Dim html As String = SockExe2("/chat/zhuangt.asp", "GET", "", "http://%host%/chat/jhchat.asp", "</BODY></HTML>##版权所有：##</html>##", 20)
        If InStr(html, "</HTML>") <= 0 Then Exit Function
        Get_zt = True
        JhZt.Tl = Val(Separation2(Get_Str_html(html, ">体力<", "<TD align=middle width=100><FONT color=#ffcc00>", "</FONT>", 500)))
        JhZt.tl_max = Val(Separation2(Get_Str_html(html, ">体力<", "</FONT>/<FONT color=#ffcc00>", "</FONT></TD>", 500)))
        JhZt.Nl = Val(Separation2(Get_Str_html(html, ">内力<", "<TD align=middle width=117><FONT color=#ffcc00>", "</FONT>", 500)))
        JhZt.nl_max = Val(Separation2(Get_Str_html(html, ">内力<", "/<FONT color=#ffcc00>", "</FONT> </TD>", 500)))
        JhZt.yl = Val(Separation2(Get_Str_html(html, ">银两<", "<TD align=middle width=117 bgColor=#644e49><font color=#ffcc00>", "</font></TD>", 200)))
        JhZt.ck = Val(Separation2(Get_Str_html(html, ">存款<", "<TD align=middle width=141 bgColor=#644e49><font color=#ffcc00>", "</font></TD>", 500)))
        JhZt.jb = Val(Separation2(Get_Str_html(html, ">金币<", "<TD align=middle width=117 bgColor=#644e49><FONT color=#ffcc00>", "</font></TD>", 500)))
        JhZt.wg = Val(Separation2(Get_Str_html(html, ">武功<", "<TD align=middle width=100><FONT color=#ffcc00>", "</FONT>/<FONT color=#ffcc00>", 500)))
        JhZt.wg_max = Val(Separation2(Get_Str_html(html, ">武功<", "</FONT>/<FONT color=#ffcc00>", "</FONT>", 500)))
        JhZt.Job = Get_Str_html(html, ">职业<", "<TD align=middle width=141 bgColor=#644e49><font color=#ffcc00>", "</font></TD>", 300)
        JhZt.dd = Val(Get_Str_html(html, ">道德<", "<TD align=middle bgColor=#644e49><font color=#ffcc00>", "</font></TD>", 300))
        JhZt.ml = Val(Get_Str_html(html, ">魅力<", "<TD align=middle bgColor=#644e49><font color=#ffcc00>", "</font></TD>", 300))
        JhZt.mp = Get_Str_html(html, ">门派<", "<FONT color=#ffcc00>", "</FONT></TD>", 300)
        JhZt.srs = Val(Get_Str_html(html, ">杀人<", "<TD align=middle bgColor=#644e49><FONT color=#ffcc00>", "</FONT></TD>", 300))
        JhZt.baowu = Get_Str_html(html, ">宝物<", "<TD align=middle bgColor=#644e49><font color=#ffcc00>", "</font></TD>", 200)
        ' Attack and defence come as "current/max", e.g. "30/100".
        Dim pair() As String = Split(GetSUBBstring(html, "<FONT color=#ffcc00>状态攻击：", "</FONT></font>"), "/")
        If UBound(pair) = 1 Then
            JhZt.gj = Val(pair(0))
            JhZt.gj_max = Val(pair(1))
        End If
        pair = Split(GetSUBBstring(html, "<FONT color=#ffcc00>状态防御：", "</FONT></font>"), "/")
        If UBound(pair) = 1 Then
            JhZt.fy = Val(pair(0))
            JhZt.fy_max = Val(pair(1))
        End If
    End Function

    ''' <summary>
    ''' The text between sStart and the next sEnd, ignoring case; "" when either is missing.
    ''' </summary>
    Public Function GetSUBBstring(ByVal html As String, ByVal sStart As String, ByVal sEnd As String) As String
        GetSUBBstring = ""
        Dim startPos As Long = InStr(html, sStart, CompareMethod.Text)
        If startPos <= 0 Then Exit Function
        startPos = startPos + Len(sStart)
        Dim endPos As Long = InStr(startPos, html, sEnd, CompareMethod.Text)
        If endPos > 0 Then GetSUBBstring = Mid(html, startPos, endPos - startPos)
    End Function

    ''' <summary>
    ''' A page the game sent back: an alert is shown as a message, otherwise each parent.sh(…);
    ''' record on it goes to ChatShow_Says. With CheckBox4 on, the page is written to the log first.
    ''' </summary>
    Public Sub TTnew_Pro(ByVal html As String)
        If OL.http_writeto_file Then
            Dim wlog As New WriteLogCls
            wlog.WriteDebugInfo(html)
        End If
        If InStr(html, "alert('", CompareMethod.Text) > 0 Then
            Show_alertMess(html)
            Exit Sub
        End If
        Dim pStart As Long = InStr(html, "parent.sh(", CompareMethod.Text)
        Dim pEnd As Long
        While pStart > 0
            pStart += Len("parent.sh(")
            pEnd = InStr(CInt(pStart), html, ");</script>", CompareMethod.Text)
            If pEnd <= 0 Then Exit While
            ChatShow_Says(Mid(html, CInt(pStart + 1), CInt(pEnd - pStart - 1)), "")
            pStart = InStr(CInt(pEnd), html, "parent.sh(", CompareMethod.Text)
        End While
    End Sub

    ''' <summary>
    ''' Reads the chat feed as the chat window does: each &lt;JH&gt;&lt;A&gt;…&lt;/H&gt;&lt;/JH&gt;
    ''' record becomes a parent.sh("…",…); call for TTnew_Pro.
    ''' </summary>
    Public Sub TTnew_func()
        Dim html As String = SockExe2("/chat/xajhttnew.asp", "GET", "", "Referer: http://%host%/chat/jhchat.asp", "", 5)
        html = Replace(html, "<JH><A>", "parent.sh(""", 1, -1, CompareMethod.Text)
        html = Replace(html, "</H></JH>", ");</script>", 1, -1, CompareMethod.Text)
        For Each t As String In {"A><B", "B><C", "C><D", "D><E", "E><F", "F><G"}
            html = Replace(html, "</" & t & ">", """,""", 1, -1, CompareMethod.Text)
        Next
        html = Replace(html, "</G><H>", """,", 1, -1, CompareMethod.Text)
        html = Replace(html, "≤", "<", 1, -1, CompareMethod.Text)
        html = Replace(html, "≥", ">", 1, -1, CompareMethod.Text)
        html = Replace(html, "∮", "&", 1, -1, CompareMethod.Text)
        TTnew_Pro(html)
    End Sub

    ''' <summary>
    ''' The status line: level 0 (the request under way, from Winsock) goes to the second label,
    ''' a job's own steps to the first.
    ''' </summary>
    Public Sub addmsg(ByVal level As Integer, ByVal msg As String)
        If Not IsHandleCreated Then Exit Sub
        Dim lbl As ToolStripStatusLabel = IIf(level = 0, ToolStripStatusLabel2, ToolStripStatusLabel1)
        BeginInvoke(New Add_MsgOK(Sub(m As String) lbl.Text = m), msg)
    End Sub

    Public Sub Says_SHowTOtxt_OK2(ByVal sy As String)
        RichTextBox1.AppendText(sy & vbCrLf)
    End Sub

    ''' <summary>
    ''' Drops every tag that starts with tagStart, up to its "&gt;", ignoring case.
    ''' </summary>
    Public Function ReplaceHtml(ByVal html As String, ByVal tagStart As String) As String
        Dim p As Long = InStr(html, tagStart, CompareMethod.Text)
        Do While p > 0
            Dim e As Long = InStr(CInt(p), html, ">")
            If e <= 0 Then Exit Do
            html = Mid(html, 1, p - 1) & Mid(html, e + 1)
            p = InStr(CInt(p), html, tagStart, CompareMethod.Text)
        Loop
        Return html
    End Function

    ''' <summary>
    ''' Part of the login's expiry check: True while the server's date is not past the expiry date.
    ''' </summary>
    Public Function checkToken(ByVal expiry As String, ByVal serverDate As Date) As Boolean
        Return DateDiff("d", CDate(expiry), serverDate) <= 0
    End Function

    ''' <summary>
    ''' "/种药$": one round of the herb garden, done as ZhongHua22 does the flower garden, with the
    ''' jh_yao… settings: each slot whose action is 1 to 5 gets it.
    ''' </summary>
    Public Sub Zhongyao()
        Dim page As String = Replace(Trim(LCase(GetINI("jh_yaorefererurl", ""))), "%name%", URLEncode(OL.name))
        Dim html As String = SockExe2(page, GetINI("jh_yaoreferermethon", ""), "actid=-1&flowerid=-1", "Referer: http://%host%" & page, "", 5)
        Dim mychat As New ChatClass
        If mychat.CheckKeyWords(html, GetINI("jh_yaorefererkeywords", "")) = False Then
            add_Text("种药失败,没有关键字")
            Exit Sub
        End If
        Dim url As String = Replace(Trim(LCase(GetINI("jh_yaourl", ""))), "%name%", URLEncode(OL.name))
        Dim data As String = LCase(Trim(GetINI("jh_yaodata", "")))
        Dim slots() As String = mychat.GetHua(html)
        For i As Long = 0 To UBound(slots)
            Dim f() As String = Split(slots(i), ",")
            If UBound(f) = 3 AndAlso Val(f(3)) > 0 AndAlso Val(f(3)) < 6 Then
                SockExe2(url, GetINI("jh_yaomethon", ""), Replace(Replace(data, "%actid%", Val(f(3))), "%flowerid%", i), "Referer: http://%host%" & page, "", 10)
                delay(1000)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Cookies typed in TextBox1 (Button7): SockExe2 sends them from now on, and the account keeps them.
    ''' </summary>
    Public Sub _set_Cookies(ByVal text As String)
        CF_Cookie = Replace(Replace(text, vbCr, ""), vbLf, "")
        UserData.WriteData("cookies", CF_Cookie)
    End Sub

    ''' <summary>
    ''' Shows where the account's requests go: the game's host and the address and port used for it.
    ''' </summary>
    Public Sub seeip()
        MsgBox(JH_Data.host & " = " & JH_Data.ip & ":" & JH_Data.port)
    End Sub

    ''' <summary>
    ''' name becomes the target of the account's attacks.
    ''' </summary>
    Public Sub ADD_ACT_name(ByVal name As String)
        _Actt_name = name
    End Sub

    ''' <summary>
    ''' name stops being the attack target; another target stays.
    ''' </summary>
    Public Sub REMOVE_ACT_name(ByVal name As String)
        If _Actt_name = name Then _Actt_name = ""
    End Sub

    ''' <summary>
    ''' The account's work loop, every 100 ms: say_timeout counts up to the 30 that Talk waits for.
    ''' Once a second, while the account is online (OL.mydown = 3, which a login sets and which shows
    ''' the schedule list): its rest (OL.timeout, from "/休息$ n") runs down, or else the next line of
    ''' its script goes through CmdDo; every third second (a Talk puts it off) the chat feed is read
    ''' when no chat window shows it; with CheckBox7 on the garden gets a round every hua_times
    ''' seconds. "/下线$" sets 45: the account stops working, quits the game 42 seconds later and is
    ''' then offline (0).
    ''' </summary>
    Public Sub Time_Run()
        Dim tick As Long = 0
        Do Until APPlication_ExitSW
            Thread.Sleep(100)
            SyncLock OL.Say_timeout_lock
                If OL.say_timeout < 30 Then OL.say_timeout += 1
            End SyncLock
            tick += 1
            If tick < 10 Then Continue Do
            tick = 0
            If OL.mydown > 3 Then
                OL.mydown -= 1
                If OL.mydown = 3 Then
                    JH_Exit()
                    OL.mydown = 0
                End If
            ElseIf OL.mydown = 3 Then
                If IsHandleCreated Then interval1.Enabled = True
                If OL.timeout > 0 Then
                    OL.timeout -= 1
                Else
                    CmdDo(Script.read())
                End If
                OL.ttnew -= 1
                If OL.ttnew <= 0 Then
                    OL.ttnew = 3
                    If Not ShowWindow Then TTnew_func()
                End If
                If OL.zhonghua Then
                    OL.hua_time_cont += 1
                    If OL.hua_time_cont >= OL.hua_times Then
                        OL.hua_time_cont = 0
                        ZhongHua()
                    End If
                End If
            End If
        Loop
    End Sub
End Class
