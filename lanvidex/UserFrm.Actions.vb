' Drives a web chat game over HTTP through SockExe2. Each action builds a URL, method, form data
' and referer, mostly from settings read with GetINI or ini_r_w or from the sjjh_func table, and
' sends it. Talk is the common sending path: Say turns slash commands into game requests and
' passes plain text to Talk, Case_todo checks JhZt stats against a limit before speaking, and
' Jobsub rotates work through JobSave, CHwork, Open_work and Jobmain. State is shared through OL
' (name, password, job, counters, say_timeout) and through lastTalkTime, which is guarded by
' lastTalkTimeLock.
Imports System.Net.Sockets
Imports System.Threading
Imports System.Threading.Thread
Imports System.Data.OleDb

Partial Public Class UserFrm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Talk hands speech to DispFrmWh.Jhserver2 instead of posting it when OL.say_sendto_chat and
    ''' ShowWindow are both set.
    ''' </summary>
    Public DispFrmWh As dispFrm
    Public ShowWindow As Boolean
    ''' <summary>
    ''' Time of the last post that Talk completed. Only Talk reads or writes it, inside SyncLock on
    ''' lastTalkTimeLock, to space posts in whole seconds.
    ''' </summary>
    Private lastTalkTime As DateTime
    Private lastTalkTimeLock As Object

    ''' <summary>
    ''' Sends the unfreeze form, shows any alert it gets back, then moves into room 1. The replies
    ''' are not returned, and the result is the empty string cont.
    ''' </summary>
    Public Function CldsOk() As String
        Dim cont As String = ""
        Dim reqf As String
        Dim reString As String
        ' Name and password are trimmed before URL-encoding, so stray spaces in OL never reach the
        ' form body.
        reqf = "name=" & URLEncode(Trim(OL.name)) & "&" & "pass=" & URLEncode(Trim(OL.pass)) & "&" & "submit=" & URLEncode("解除定身")
        reString = SockExe2("/YAMEN/cldsok.asp", "POST", reqf, "http://%host%/yamen/clds.htm", "<script Language=Javascript>alert('提示##</script>##", 5)
        ' The alert check ignores case, and only its presence decides whether Show_alertMess gets
        ' the reply.
        If InStr(reString, "<script Language=Javascript>alert('", CompareMethod.Text) > 0 Then
            Show_alertMess(reString)
        End If

        ' The room change is sent whatever the unfreeze reply was.
        reString = "/chat/changeroom.asp?roomsn=1" & "&" & "chatroomname=" & URLEncode("泡点专区")
        SockExe2(reString, "GET", "", "", "欢迎##请等##条件是##重复进入##", 8)
        Return cont
    End Function
    '退出江湖
    Function JH_Exit() As Boolean
        Dim sDta As String
        ' The exit URL and the success marker both come from system settings, keys jh_exit_url and
        ' jh_exit_succ.
        sDta = SockExe2(ini_r_w("", "jh_exit_url", OPT_TYPE_NUM.system, "", 0), "GET", "", "", "index.asp", 10)
        ' The "just came online" alert is checked first, so it returns False even if the success
        ' marker also appears.
        If InStr(sDta, "alert('提示：你刚上线就走啊？也太心急了吧", CompareMethod.Text) > 0 Then
            Return False
        End If
        If InStr(sDta, ini_r_w("", "jh_exit_succ", OPT_TYPE_NUM.system, "", 0), CompareMethod.Text) > 0 Then
            Return True
        End If
        Return False
    End Function
    ''' <summary>
    ''' Replays a stored sequence of requests named sname from sjjh_func, one SockExe2 call per row.
    ''' </summary>
    Function Src_func(ByVal sname As String) As Boolean
        Dim Scn As New OleDbConnection(connstr)
        Scn.Open()
        Dim Sda As New OleDbCommand("select " & "ff_url,ff_method,ff_data,ff_referer,ff_keyword,ff_delay,ff_succ,ff_fail" & _
        " from sjjh_func where ff_name=?" & _
        " order by ff_id", Scn)
        ' A Nothing name is sent as "", so the query runs with a real parameter value.
        Sda.Parameters.AddWithValue("?", If(sname, ""))
        Dim sdr As OleDbDataReader = Nothing
        Dim issucc As Boolean = False
        Try
            sdr = Sda.ExecuteReader()
            If sdr.HasRows Then
                ' Steps run in ff_id order; ff_succ and ff_fail are read but not passed on. True
                ' once the named function's steps have all been sent.
                While sdr.Read
                    SockExe2(sdr(0), sdr(1), sdr(2), sdr(3), sdr(4), sdr(5))
                End While
                ' Only reached when at least one row exists, so an unknown name returns False.
                issucc = True
            End If
        Finally
            ' Runs even when a request throws, closing the reader and connection before the
            ' exception propagates.
            If sdr IsNot Nothing Then sdr.Close()
            sdr = Nothing
            Scn.Close()
            Scn.Dispose()
        End Try
        Return issucc
    End Function
    '*****保存真气****  
    Sub JobSave(ByVal job As String)
        Dim reString As String
        Dim reUrl As String = ""
        Dim reMethon As String = ""
        Dim referer As String = ""
        Dim reData As String
        ' Keys are built from the job name. For job "医者" this reads jh_医者saveurl, jh_医者savemethon,
        ' jh_医者savereferer and jh_医者savedata. The reply is discarded.
        reUrl = GetINI("jh_" & job & "saveurl", "")
        reMethon = GetINI("jh_" & job & "savemethon", "")
        referer = GetINI("jh_" & job & "savereferer", "")
        reData = GetINI("jh_" & job & "savedata", "")
        reString = SockExe2(reUrl, reMethon, reData, referer, "", 5)
    End Sub
    '****主页***  
    Sub Jobmain(ByVal job As String)
        Dim reString As String
        Dim reUrl As String = ""
        Dim reMethon As String = ""
        Dim referer As String = ""
        ' Same key scheme as JobSave with the "main" prefix, and the request carries no form data.
        reUrl = GetINI("jh_" & job & "mainurl", "")
        reMethon = GetINI("jh_" & job & "mainmethon", "")
        referer = GetINI("jh_" & job & "mainreferer", "")
        reString = SockExe2(reUrl, reMethon, "", referer, "", 5)
    End Sub
    '**职业运功判断***  
    Sub Jobsub(ByVal nowjob As String)
        ' On a job change, the previous job is saved (if there was one), the new job is set with
        ' CHwork, its workspace is opened and the counter restarts.
        If OL.job <> nowjob Then
            If OL.job <> "" Then
                JobSave(OL.job)
            End If
            OL.job = nowjob
            CHwork(nowjob)
            Open_work()
            OL.jobcont = 0
        End If
        ' Counts calls for the current job. After a switch the first call makes it 1. Calls 1 to
        ' 29 load the main page, and the 30th resets it to 0 and saves instead.
        OL.jobcont += 1
        If OL.jobcont >= 30 Then
            OL.jobcont = 0
            JobSave(OL.job)
        Else
            Jobmain(OL.job)
        End If
    End Sub
    '条件命令(体力(2000)>{/睡觉1分钟})
    ' 体力/内力/武功/银两/金币/道德/职业/魅力/存款/金币/杀人 
    ' 大于/小于==/<>/</</>  
    Sub Case_todo(ByVal Sy As String)
        Dim statName As String
        Dim c1, c2, c3 As Long
        Dim job_Tmp As String
        Dim limit As Long
        Dim stat As Double
        Dim op, msg As String
        Try
            c1 = 0
            c2 = 0
            c3 = 0
            limit = 0
            stat = 0
            statName = ""
            op = ""
            msg = ""
            ' Expected form is text(stat<limit){message}, with the operator inside the
            ' parentheses. For example "(体力>2000){/睡觉1分钟}" gives statName 体力, op ">" and limit
            ' 2000. Text before "(" is ignored.
            c1 = InStr(Sy, "(")
            If c1 <= 0 Then
                GoTo Exit1
            End If
            c2 = InStr(c1, Sy, ")", CompareMethod.Text)
            ' "<" is searched first and ">" only when no "<" follows "(". These are the only two
            ' operators recognized.
            c3 = InStr(c1, Sy, "<", CompareMethod.Text)
            If c3 <= 0 Then
                c3 = InStr(c1, Sy, ">", CompareMethod.Text)
            End If
            ' The operator must lie before ")". Otherwise, or when ")" is missing, the command is
            ' reported as wrong.
            If c3 <= 0 Or c3 > c2 Then
                GoTo Exit1
            End If
            op = Mid(Sy, c3, 1)
            statName = Mid(Sy, c1 + 1, c3 - c1 - 1)
            ' The raw text after the operator is kept for the 职业 comparison, which is by name
            ' rather than by number.
            job_Tmp = Trim(Mid(Sy, c3 + 1, c2 - c3 - 1))
            Try
                ' Val reads only a leading number, so "2000abc" gives 2000 and "abc" gives 0.
                limit = Val(Mid(Sy, c3 + 1, c2 - c3 - 1))
            Catch ex As Exception
                limit = 0
            End Try
            ' Negative limits are raised to 0 for every stat except 职业 and 宝物.
            If limit < 0 And statName <> "职业" And statName <> "宝物" Then
                limit = 0
            End If
            ' A missing "}" makes Mid throw. The outer Catch then reports it as a wrong command.
            c1 = InStr(Sy, "{")
            c2 = InStr(Sy, "}")
            msg = Mid(Sy, c1 + 1, c2 - c1 - 1)
            ' An empty {} message is reported as a wrong command.
            If msg = "" Then
                GoTo Exit1
            End If

            Select Case statName
                Case "体力"
                    stat = JhZt.Tl
                Case "内力"
                    stat = JhZt.Nl
                Case "武功"
                    stat = JhZt.wg
                Case "银两"
                    stat = JhZt.yl
                Case "金币"
                    stat = JhZt.jb
                Case "道德"
                    stat = JhZt.dd
                Case "职业"
                    ' For 职业, the message goes through Say when the current job differs from
                    ' job_Tmp, and no number is compared.
                    If JhZt.Job <> job_Tmp Then
                        Say(msg, "大家", 0)
                    End If
                    Exit Sub
                Case "魅力"
                    stat = JhZt.ml
                Case "存款"
                    stat = JhZt.ck
                Case "杀人"
                    stat = JhZt.srs
                Case Else
                    GoTo Exit1
            End Select

            ' A stat of exactly 0 never fires either branch. Example: 体力 1500 with "<2000" sends
            ' the message, and 体力 0 sends nothing. The message goes straight to Talk, so Say's
            ' slash commands are not run here.
            If op = ">" Then
                If stat > limit And stat <> 0 Then
                    Talk(msg, "", "大家", "", "", 0)
                End If
            Else
                If stat < limit And stat <> 0 Then
                    Talk(msg, "", "大家", "", "", 0)
                End If
            End If
            Exit Sub
        Catch xw As Exception
            GoTo Exit1
        End Try
        Exit Sub

' Reached by every parse failure, an unknown stat name and any exception in the parsing.
Exit1:
        add_Text("命令有错误:" & Sy)
    End Sub
    '#############################################
    '####(发言)加入
    Function Say(ByVal SayTmp As String, ByVal toWho As String, ByVal si As Integer) As String
        Try
            Say = ""
            Dim Josn_cmd As String = ""
            Dim Josn_Name As String = ""
            Dim Josn_url As String = ""
            Dim Josn_arg As String = ""
            Dim toWho_bak, toWho_User As String
            toWho_User = ""
            toWho_bak = Trim(OL.name)
            toWho = Trim(toWho)
            If toWho = "" Then
                toWho = "大家"
            End If
            ' toWho_User stays empty for plain text. For a slash command it becomes the command
            ' name, which Talk then uses as addsays.
            toWho_User = URLEncode(toWho_User)
            toWho_bak = URLEncode(toWho_bak)
            SayTmp = Trim(SayTmp)

            If Mid(SayTmp, 1, 1) = "/" And Mid(SayTmp, 2, 1) <> "/" Then
                Dim n As Integer
                n = InStr(SayTmp, "$")
                '这里是 //   说话$a  聊天室特殊命令
                If n <= 2 Then
                    Exit Function
                End If
                Josn_cmd = Trim(Mid(SayTmp, 2, n - 2))
                If n < Len(SayTmp) Then
                    Josn_arg = Trim(Mid(SayTmp, n + 1, Len(SayTmp) - n))
                End If
                toWho_User = Josn_cmd
                Select Case Josn_cmd
                    Case "练功保护", "练功" '密码保护时间
                        LG_baohu_func(Josn_arg)
                        Exit Function
                    Case "加入门派"
                        ' Mid from position 7 skips "/", a four-character command and "$". For
                        ' "/加入门派$X" it yields "X". The same offset serves 更换房间 and 更换职业.
                        Josn_Name = Trim(Mid(SayTmp, 7, Len(SayTmp) - 6))
                        Josn_url = "/jhmp/mp1.asp?my=" & URLEncode(Trim(OL.name)) & "&id=" & URLEncode(Josn_Name)
                        Say = SockExe2(Josn_url, "GET", "", "", "", 5)
                        Exit Function
                    Case "离派"
                        Josn_url = "/jhmp/mp2.asp"
                        Say = SockExe2(Josn_url, "GET", "", "", "", 5)
                        Exit Function
                    Case "更换房间"
                        Josn_Name = Trim(Mid(SayTmp, 7, Len(SayTmp) - 6))
                        Dim romid As Long = GetRoom_ID(Trim(Josn_Name))
                        ' A negative id from GetRoom_ID skips the request. OL.inroom changes only
                        ' when the reply contains the script that sets the talk form field.
                        If romid >= 0 Then
                            Josn_url = "/chat/changeroom.asp?roomsn=" & romid & "&chatroomname=" & URLEncode(Josn_Name)
                            Dim tempdwn As String = SockExe2(Josn_url, "GET", "", "", "", 5)
                            If InStr(tempdwn, "<script>parent.talk.document.af.a1.value=", CompareMethod.Text) > 0 Then
                                OL.inroom = romid
                            End If
                        End If
                        Exit Function
                    Case "更换职业"
                        Josn_Name = Trim(Mid(SayTmp, 7, Len(SayTmp) - 6))
                        CHwork(Josn_Name)
                        Exit Function
                    Case "掉线自救"
                        Close1()
                        Exit Function
                    Case "显示聊天室"
                        Exit Function
                    Case "基金", "拜佛" '这里就是基经和 拜佛加入
                        CmdDo(SayTmp)
                        Exit Function
                End Select
            End If
            ' Unlisted slash commands and plain text reach here. The result of Talk is not kept,
            ' so Say returns "".
            Talk(SayTmp, toWho_User, toWho, OL.SayLimit.saycolor, OL.SayLimit.wordcolor, 1)
        Catch ex As Exception
        End Try

        Exit Function
    End Function
    '#############################################
    Private Sub LG_baohu_func(ByVal lg As String)
        Dim reString As String
        Dim sstr, reqf As String
        Dim c1, c2 As Long

        sstr = Trim(lg)
        reqf = "bhfs=" & URLEncode(sstr)
        ' Posts the bhfs value from the command argument. The reply is only scanned for an alert
        ' message.
        reString = SockExe2("/chat/lg.asp", "POST", reqf, "http://%host%/chat/lg.asp", "</html>##</script>##", 5)

        c1 = 0
        c2 = 0
        c1 = InStr(reString, "<script Language=Javascript>alert('", CompareMethod.Text)
        If c1 > 0 Then
            c2 = InStr(c1, reString, "</script>", CompareMethod.Text)
            If c2 > 0 Then
                Try
                    Dim t1 As String
                    c1 = c1 + Len("<script Language=Javascript>alert('")
                    ' Subtracting 3 drops the three characters before "</script>". For
                    ' "alert('ok');</script>" this leaves "ok".
                    t1 = "【消息】" & Mid(reString, c1, c2 - c1 - 3)
                    ' Shown only when OL.Says_show is set and the form has a handle. Invoke moves
                    ' the text onto the UI thread.
                    If OL.Says_show Then
                        If Me.IsHandleCreated Then
                            Me.Invoke(New Says_SHowTOtxt_OK(AddressOf Says_SHowTOtxt_OK2), t1)
                        End If
                    End If
                Catch ex As Exception
                End Try
            End If
        End If
    End Sub

    '***换职业****  
    Sub CHwork(ByVal Newwork As String)
        Dim ck_tmp As String = ""
        Newwork = Trim(Newwork)
        ' Silver below 50000 first triggers a withdrawal through Talk, before the change request
        ' is posted.
        If JhZt.yl < 50000 Then
            Talk("/取钱$ 50000", "对", "大家", "8800FF", "008888", 0)
        End If
        ck_tmp = URLEncode(Newwork)
        ck_tmp = "jiu=" & ck_tmp & "&submit=%CE%D2%D1%A1%D4%F1%BA%C3%C1%CB"
        SockExe2("/work/cwork.asp", "POST", ck_tmp, "Referer: http://%host%/work/changework.asp", "您职业转换成了##你的钱不够##", 10)
        '<script Language=Javascript>alert('您职业转换成了：医者');
    End Sub

    Function Talk(ByVal SayTmp As String, ByVal addsays As String, ByVal toWho As String, ByVal SayColor As String, ByVal Addwordcolor As String, ByVal towhoway As Integer) As String
        ' The whole body runs under one lock, so concurrent callers post one at a time, in turn.
        SyncLock lastTalkTimeLock
            ' Spaces posts at least 3 whole seconds apart. Two seconds after the last post, diff
            ' is 2 and it sleeps 1000 ms.
            Dim diff As Integer = DateDiff("s", lastTalkTime, Now())
            If diff < 3 Then
                Sleep((3 - diff) * 1000)
            End If
            Talk = ""
            If addsays = "" Then
                addsays = "对"
            End If
            OL.ttnew = 3
            Try
                ' This forwarding path leaves through Exit Try, so lastTalkTime and OL.say_timeout
                ' are not updated.
                If OL.say_sendto_chat And ShowWindow Then
                    '向聊天室发言
                    Call DispFrmWh.Jhserver2.AddSend(OL.name, "docmd", "/说话$ " & toWho & "&" & SayTmp)
                    Exit Try
                End If
                ' Blank text is dropped silently, and the function returns "".
                If Trim(SayTmp) = "" Then Exit Try
                If SayColor = "" Then
                    SayColor = "000000"
                End If
                If Addwordcolor = "" Then
                    Addwordcolor = "0000FF"
                End If
                ' Any non-zero towhoway becomes 1, so the template only ever receives 0 or 1.
                If towhoway = 0 Then
                Else
                    towhoway = 1  '发言默认是以 xxx 对 xxx 说
                End If

                Dim SayData As String = ""
                Dim SayUrl As String = ""
                Dim SayMethon As String = ""
                Dim Sayreferer As String = ""

                SayUrl = GetINI("jh_chatUrl", "")
                SayMethon = GetINI("jh_chatMethon", "")
                Sayreferer = GetINI("jh_chatRefererurl", "")

                ' The jh_chatData template holds %SayTmp%, %addsays%, %toWho%, %SayColor%,
                ' %Addwordcolor% and %towhoway% tokens. They are replaced ignoring case, then
                ' DataForMat runs on the result.
                SayData = GetINI("jh_chatData", "")
                SayData = Replace(SayData, "%SayTmp%", SayTmp, , , CompareMethod.Text)
                SayData = Replace(SayData, "%addsays%", addsays, , , CompareMethod.Text)
                SayData = Replace(SayData, "%toWho%", toWho, , , CompareMethod.Text)
                SayData = Replace(SayData, "%SayColor%", SayColor, , , CompareMethod.Text)
                SayData = Replace(SayData, "%Addwordcolor%", Addwordcolor, , , CompareMethod.Text)
                SayData = Replace(SayData, "%towhoway%", towhoway, , , CompareMethod.Text)
                SayData = DataForMat(SayData)

                Dim st As Long = 0
                ' Waits for OL.say_timeout to reach 30, polling every 50 ms. It gives up after 61
                ' polls, about 3 seconds, and posts anyway.
                While (OL.say_timeout < 30)
                    System.Threading.Thread.Sleep(50)
                    st = st + 1
                    If st > 60 Then Exit While
                End While
                ' say_timeout is reset under its lock both before and after the request.
                SyncLock OL.Say_timeout_lock
                    OL.say_timeout = 0
                End SyncLock
                Dim reString As String = SockExe2(SayUrl, SayMethon, SayData, "http://%host%" & Sayreferer, "</html>##</body></html>", 5)
                SyncLock OL.Say_timeout_lock
                    OL.say_timeout = 0
                End SyncLock
                OL.ttnew = 2
                Call TTnew_Pro(reString)
                ' Updated only after a completed request, so a failed post does not delay the next
                ' one.
                lastTalkTime = Now()
                Talk = reString
            Catch ex As Exception
            End Try
        End SyncLock
    End Function

    '***打开新的职业工作区***
    Function Open_work() As Boolean
        Dim gotourl As String
        Dim gothon As String
        Dim tmp_Str As String
        ' Keys follow the jh_<job>refererurl and jh_<job>referermethon pattern, and the request
        ' carries no form data.
        tmp_Str = "jh_" & OL.job & "refererurl"
        gotourl = GetINI(tmp_Str, "")
        gothon = GetINI("jh_" & OL.job & "referermethon", "")
        tmp_Str = SockExe2(gotourl, gothon, "", "", "", 5)
    End Function

    '*****掉线自救***
    Function Close1() As Integer
        Dim r_auto As Integer
        Dim urlReferer, urlJmarea, tempstr As String
        ' The id is fetched first when missing, because the close sequence runs with OL.id set.
        If OL.id = "" Then
            OL.id = GetJHID()
        End If
        tempstr = GetINI("jh_CloseRefererurl", "")
        urlJmarea = GetINI("jh_CloseREGJMarea", "")

        urlReferer = SockExe2(tempstr, "GET", "", "", "", 5)
        Dim closeURL As String = GetINI("jh_CloseUrl", "")
        Dim closeMethon As String = GetINI("jh_CloseMethon", "")
        Dim closeData As String = GetINI("jh_CloseData", "")

        Dim closeFailkey As String = GetINI("jh_CloseFailwords", "")
        Dim closeKeyWords As String = GetINI("jh_CloseKeywords", "")

        Dim tempChatClass As New ChatClass
        ' The closeData template is filled by GetInputValue against the page just fetched, then
        ' passed through DataForMat.
        closeData = tempChatClass.GetInputValue(urlReferer, closeData)
        closeData = DataForMat(closeData)

        urlReferer = SockExe2(closeURL, closeMethon, closeData, "http://%host%" & tempstr, "", 5)

        ' r_auto is never assigned, so the function returns 0.
        OL.timeout = 3
        Return r_auto
    End Function
    Public Function GetJHID() As String
        Dim tt As String = ""
        Dim data2, urlReferer, urlJmarea, tempstr As String
        Dim c1 As Long
        tempstr = GetINI("jh_GetIDRefererurl", "")
        urlJmarea = GetINI("jh_GetIDREGJMarea", "")
        data2 = SockExe2(tempstr, "GET", "", "", "", 5)
        Dim tempChatClass As New ChatClass
        ' When jh_GetIDREGJMarea is set and is not 无, the fetched page must pass CheckKeyWords, or
        ' "" is returned.
        If urlJmarea <> "" And urlJmarea <> "无" Then
            If tempChatClass.CheckKeyWords(data2, urlJmarea) = False Then
                GoTo Exit1
            End If
        End If

        Dim closeData As String = GetINI("jh_GetIDData", "")
        closeData = tempChatClass.GetInputValue(data2, closeData)
        closeData = DataForMat(closeData)
        Dim closeURL As String = GetINI("jh_GetIDUrl", "")
        Dim closeMethon As String = GetINI("jh_GetIDMethon", "")
        Dim closeKeyWords As String = GetINI("jh_GetIDKeywords", "")
        data2 = SockExe2(closeURL, closeMethon, closeData, "http://%host%" & tempstr, "", 5)
        Dim closeFaileKey As String = GetINI("jh_GetIDarea", "")
        ' The id is taken from the 30 characters after the jh_GetIDarea marker and cleaned by
        ' Separation. A missing marker returns "".
        c1 = InStr(data2, closeFaileKey, CompareMethod.Text)

        If c1 > 0 Then
            c1 = c1 + Len(closeFaileKey)
            Dim ck_tmp As String = ""
            ck_tmp = Mid(data2, c1, 30)
            ck_tmp = Separation(ck_tmp)
            tt = ck_tmp
        Else
        End If
Exit1:
        Return tt
    End Function
    ''' <summary>
    ''' Returns the text between the first "/" and the next "$". For "/离派$x" that is "离派". It
    ''' returns "" when either mark is missing or "$" directly follows "/".
    ''' </summary>
    Function Getcmdforstr(ByVal str As String) As String
        Dim d, k As Short
        Getcmdforstr = ""
        d = InStr(str, "/")
        If d <= 0 Then Exit Function
        k = InStr(d, str, "$", CompareMethod.Text)
        d = d + 1
        If k <= d Then Exit Function
        Getcmdforstr = Mid(str, d, k - d)
    End Function
    Sub setztss()
    End Sub
    ''' <summary>
    ''' Returns an empty string for any input.
    ''' </summary>
    Public Function HTML_TO_String(ByVal html As String) As String
        Return ""
    End Function
End Class
