' Runs script commands for a web-game chat client. CmdDo takes one command line: Getcmdforstr
' gives the command name, and the text after the first "$" is the argument. If a script function
' in PBModule1.ScriptFuncData has that name, CmdDo builds an HTTP request from its template and
' sends it. Otherwise a Select Case handles the built-in command, mostly through SockExe2 requests
' or Talk/Say chat. OL, JhZt and UserData are shared across these methods, and Get_zt must run
' before JhZt is read. Check_Zt can call back into CmdDo, while GetBaowuCs and Show_alertMess
' parse the HTML that requests return.
Imports System.Net.Sockets
Imports System.Threading
Imports System.Management
Imports System.IO.Ports
Imports System.Media

Partial Public Class UserFrm
    Inherits Form

    ''' <summary>
    ''' Gives the stored account values (jh_pass, jh_sex, jh_room and so on) that ReplaceMyData puts
    ''' into request templates.
    ''' </summary>
    Public UserData As UserClass
    ''' <summary>
    ''' Session state shared by the commands: name, id, default chat target, timeouts, the mydown
    ''' counter and display switches.
    ''' </summary>
    Public OL As usertype
    ''' <summary>
    ''' Status values (mp, yl, baowu) that are only current after Get_zt has refreshed them.
    ''' </summary>
    Public JhZt As Zt_Type
#Region "命令分析与执行"
    ''' <summary>
    ''' Returns a reply only from a script-function request, 拜佛, 领工资 or the fallback Say; every
    ''' other path returns "", as does any exception.
    ''' </summary>
    Public Function CmdDo(ByVal sy As String) As String
        CmdDo = ""
        sy = Trim(sy)
        '执行命令
        If sy = "" Then Exit Function
        Dim doMethon As String
        doMethon = Getcmdforstr(sy)
        Try
            Dim a As String = ""
            Dim arg As String = ""
            Dim ampPos As Long = 0
            Dim dollarPos As Long
            ' The argument exists only when a command name was found and "$" is past position 1; a
            ' "$" at position 1 or at the very end leaves arg empty.
            dollarPos = InStr(sy, "$")
            If doMethon <> "" And dollarPos > 1 Then
                If Len(sy) > dollarPos Then
                    arg = Mid(sy, dollarPos + 1, Len(sy) - dollarPos)
                End If
            End If
            ' a keeps the whole original line, because 修练 and the fallback case send the full line
            ' and not just the argument.
            a = sy
            sy = arg
            sy = Trim(Replace(Replace(sy, vbCr, ""), vbLf, ""))

            If doMethon <> "" Then
                Dim ScriptFunc As FunctypeClass
                ' A script function with this name takes priority over the built-in case of the
                ' same name.
                ScriptFunc = PBModule1.ScriptFuncData.find(doMethon)
                If Not IsNothing(ScriptFunc) Then
                    Dim data As String = ScriptFunc.data
                    ' The literal "无" in the template means the request has no data.
                    If data = "无" Then
                        data = ""
                    End If
                    data = DataForMat(data)
                    Dim Url As String = ScriptFunc.Url
                    If ScriptFunc.Methon <> "发言" Then
                        ' For GET (any case) the formatted data moves into the query string: Url
                        ' "/x.asp" with data "a=1" becomes "/x.asp?a=1" with an empty body.
                        If UCase(ScriptFunc.Methon) = "GET" And data <> "" Then
                            Url = Url & "?" & data
                            data = ""
                        End If
                        CmdDo = SockExe2(Url, ScriptFunc.Methon, data, ScriptFunc.refeter, ScriptFunc.keyword, 5)
                        Exit Function
                    Else
                        ' A 发言 script function is not a request; its Url and data are joined as
                        ' "target&text" and handled by the say case below.
                        sy = (ScriptFunc.Url & "&" & ScriptFunc.data)
                        doMethon = "发言"
                    End If
                End If
            End If
            Select Case doMethon
                Case "休息"
                    sy = Separation(sy)
                    ' Val returns 0 for text that does not start with a number, so a bad argument
                    ' sets the timeout to 0.
                    OL.timeout = Val(sy)
                Case "say", "说话", "发言"
                    ' Text before the first "&" is the target, defaulting to 大家. With no "&", ampPos
                    ' is 0 and the whole text is said. For example, "张三&你好" says "你好" to 张三.
                    ampPos = InStr(sy, "&")
                    a = ""
                    If ampPos > 1 Then
                        a = Mid(sy, 1, ampPos - 1)
                    End If
                    If a = "" Then a = "大家"
                    sy = Mid(sy, ampPos + 1, Len(sy) - ampPos)
                    Talk(sy, "", a, "", "", 0)
                Case "判断门派任务"
                    job_check(arg)
                Case "采冰", "采矿", "伐木", "炼铁"
                    Jobsub(doMethon)
                Case "养猪"
                    YuangZhu22()
                Case "启动任务"
                Case "种花"
                    ZhongHua22()
                Case "领镖"
                    'http://game.jianghu.game.pipi.cn/biao/lq.asp
                    SockExe2("/biao/lq.asp", "GET", "", "http://%host%/biao/index.asp", "alert('提示", 5)
                Case "交镖"
                    'http://game.jianghu.game.pipi.cn/biao/lqjl.asp  
                    SockExe2("/biao/lqjl.asp", "GET", "", "http://%host%/biao/biao.asp", "alert('提示", 5)
                Case "种药"
                    Zhongyao()
                Case "离开门派", "离派"
                    'http://game.jianghu.game.pipi.cn/jhmp/mp2.asp
                    SockExe2("/jhmp/mp2.asp", "GET", "", "", "", 5)
                Case "修练"
                    ' JhZt must be refreshed here because the baowu check below reads it.
                    Get_zt()
                    If JhZt.baowu <> "无" Then
                        Dim b As String = ""
                        ' The full line is talked when the argument is empty or names the current
                        ' treasure. If the parsed reply count is exactly 1, the line is talked
                        ' once more after 3 seconds.
                        If sy = "" Or InStr(sy, JhZt.baowu) > 0 Then
                            b = Talk(a, "对", "大家", "", "", 0)
                            If GetBaowuCs(b) = 1 Then
                                Thread.Sleep(3000)
                                Talk(a, "对", "大家", "", "", 0)
                            End If
                        Else
                            If OL.shuaxunbaoka Then
                                Talk("/用卡$ 寻宝卡(绑)", "对", "大家", "", "", 0)
                            End If
                        End If
                    Else
                        If OL.shuaxunbaoka Then
                            Talk("/用卡$ 寻宝卡(绑)", "对", "大家", "", "", 0)
                        End If
                    End If
                    Exit Function
                Case "存点"
                    ' If saving fails, a chaterr page is requested, mydown is reset to 0 and
                    ' timeout is set to 300.
                    If Save_Value() = False Then
                        SockExe2("/chat/chaterr.asp?id=001", "GET", "", "", "", 10)
                        OL.mydown = 0
                        OL.timeout = 300
                    End If
                Case "当物品", "当"
                    dangwuping()
                Case "门派"
                    Get_zt()
                    Check_Zt(JhZt.mp, arg)
                Case "拜佛"
                    Dim js As String = ""
                    Dim bfgx As Long = 0
                    Get_zt()
                    ' Each argument picks a form value and a gold threshold, and an unknown
                    ' argument falls back to "lao" with 5000000. If yl is positive but below the
                    ' threshold, exactly that amount is withdrawn first: 还愿 with yl=1000 withdraws
                    ' 50000000 and then posts jiu=du. When yl is 0, nothing is withdrawn.
                    Select Case sy
                        Case "烧香"
                            js = "wu"
                            bfgx = 25000000
                        Case "还愿"
                            js = "du"
                            bfgx = 50000000
                        Case "捐赠"
                            js = "mao"
                            bfgx = 500000000
                        Case Else
                            js = "lao"
                            bfgx = 5000000
                    End Select
                    If JhZt.yl > 0 And JhZt.yl < bfgx Then
                        Talk("/取钱$ " & bfgx, "对", "大家", "", "", 0)
                    End If
                    CmdDo = SockExe2("/fou/do.asp", "post", "jiu=" & js, "http://%host%/fou/index.asp", "道德", 10)
                Case "采伐"
                    Jobsub(sy)
                Case "领工资"
                    CmdDo = SockExe2("/jhmp/money.asp", "POST", "money=ffdf", "http://%host%/jhmp/money.asp", "", 10)
                Case "解定"
                    CldsOk()
                Case "捡物品"
                    Dim vs As String()
                    ' The argument is "id,value". With fewer than two parts nothing is sent, and
                    ' parts after the second are ignored.
                    vs = Split(sy, ",")
                    If UBound(vs) >= 1 Then
                        ' The same pair is sent twice: first JS-escaped in the query string, then
                        ' URL-encoded in a form body with an empty yzm field.
                        a = SockExe2("/chat/rndsj.asp?rndvalue=" & JSEscapeUnescape.Escape(vs(1)) & "&rndid=" & JSEscapeUnescape.Escape(vs(0)), "POST", "", "http://%host%/chat/jhchat.asp", "", 5)
                        Dim sz As String = "sj1=" & URLEncode(vs(0)) & "&sj2=" & URLEncode(vs(1)) & "&yzm=" & "&Submit=" & URLEncode("确定")

                        a = SockExe2("/chat/rndsj.asp", "POST", sz, "http://%host%/chat/jhchat.asp", "", 5)

                    End If
                Case "等待下线"
                Case "脚本结束"
                Case "寻宝"
                    SockExe2("/work/adv/mjh.asp", "POST", "sh=XX", "http://%host%/work/adv/index.asp", "唉！！##恭喜##</html>##", 10)
                Case "下线", "离线"
                    ' 下线 only sets mydown to 45.
                    OL.mydown = 45
                Case "退聊天室"
                    SockExe2("/chat/exitlt.asp", "GET", "", "", "index.asp", 10)
                Case "基金"
                    Get_zt()
                    ' Works like 拜佛, with a fixed threshold of 1000000 that is also the amount
                    ' posted.
                    If JhZt.yl > 0 And JhZt.yl < 1000000 Then
                        Talk("/取钱$ 1000000", "对", "大家", "", "", 0)
                    End If
                    Dim postStr As String = "money=1000000&submit=" & URLEncode("好了就这样")
                    'http://game.jianghu.game.pipi.cn/jhmp/mympjj.asp
                    SockExe2("/jhmp/mympjj.asp", "POST", postStr, "http://%host%/jhmp/mympjj.asp", "</html>##</script>", 10)
                Case "if", "如果"
                    ' Case_todo gets the argument after Get_zt has refreshed JhZt, so conditions
                    ' see current status.
                    Get_zt()
                    Case_todo(sy)
                Case "掉线"
                    Close1()
                ' Unknown commands, and lines with no command name, send the whole original line
                ' to OL.towho. An empty towho is set to 大家 and kept that way.
                Case Else
                    If OL.towho = "" Then OL.towho = "大家"
                    CmdDo = Say(a, OL.towho, 0)
            End Select

        Catch Org As Exception
            ' Any error is shown in a message box and not rethrown, so callers such as Check_Zt go
            ' on.
            MsgBox("CmdDo err-->" & Org.Message)
        End Try

    End Function

    ''' <summary>
    ''' Scans every parent.sh( ... );&lt;/script&gt; call in the reply for a 宝物修炼 line from OL.name
    ''' to 大家. It returns 0 for the no-treasure message and 10 for the still-training message. If
    ''' one of two markers is found, it returns the number that follows it. It returns 2 when the
    ''' number cannot be parsed or nothing matches.
    ''' </summary>
    Function GetBaowuCs(ByVal htmlstr As String) As Long
        GetBaowuCs = 2
        Dim pStart As Long = 0
        Dim pEnd As Long = 0
        pStart = InStr(htmlstr, "parent.sh(", CompareMethod.Text)
        Do While pStart > 0
            pStart = pStart + Len("parent.sh(")
            pEnd = InStr(pStart, htmlstr, ");</script>", CompareMethod.Text)
            If pEnd > 0 Then
                ' Starting at pStart + 1 skips the first character after the opening parenthesis,
                ' and the length drops the character before ");</script>".
                Dim html1 As String = Mid(htmlstr, pStart + 1, pEnd - pStart - 1)

                If InStr(html1, "宝物修炼"",""" & OL.name & """,""对"",""大家", CompareMethod.Text) > 0 Then
                    If InStr(html1, "##你搞错了，你并没有宝物，你如何进行宝物修练，操作错误!", CompareMethod.Text) > 0 Then
                        GetBaowuCs = 0
                        Exit Function
                    ElseIf InStr(html1, "##你的宝物还没有试练完成，请等", CompareMethod.Text) > 0 Then
                        GetBaowuCs = 10
                        Exit Function
                    Else
                        Dim pp As Long
                        pp = InStr(html1, "还可以修练：<font color=red><b>", CompareMethod.Text)
                        If pp > 0 Then
                            pp = pp + Len("还可以修练：<font color=red><b>")
                            ' Up to five characters after the marker are taken, and Separation2
                            ' keeps only the numeric part before CLng converts it.
                            Dim jjstr As String = Mid(html1, pp, 5)
                            jjstr = Separation2(jjstr)
                            Try
                                GetBaowuCs = CLng(jjstr)
                            Catch
                                GetBaowuCs = 2
                            End Try

                            Exit Function
                        Else
                            pp = InStr(html1, "尚需<font class=t3>", CompareMethod.Text)
                            If pp > 0 Then
                                pp = pp + Len("尚需<font class=t3>")
                                Dim jjstr As String = Mid(html1, pp, 5)
                                jjstr = Separation2(jjstr)
                                Try
                                    GetBaowuCs = CLng(jjstr)
                                Catch
                                    GetBaowuCs = 2
                                End Try
                                Exit Function
                            End If
                        End If
                    End If

                End If
            End If
            ' A call with no closing ");</script>" ends the scan, since nothing after it can be
            ' delimited.
            If pEnd <= 0 Then Exit Do
            pStart = InStr(pEnd, htmlstr, "parent.sh(", CompareMethod.Text)
        Loop
    End Function
    Sub job_check(ByVal com As String)

    End Sub
    ''' <summary>
    ''' 检查状态
    ''' </summary>
    Function Check_Zt(ByVal zt As String, ByVal com As String) As Boolean
        Try
            Check_Zt = False
            zt = Trim(zt)
            com = Replace(com, "，", ",", , , CompareMethod.Text)
            ' Without any comma the condition is silently ignored and False is returned.
            If InStr(com, ",", CompareMethod.Text) <= 0 Then
            Else
                Dim Comstr As String() = Split(com, ",")
                If UBound(Comstr) < 2 Then
                    add_Text("条件格式不对，应该是： 等于(=)/不等,条件内容,执行操作")
                    Exit Function
                Else
                    Comstr(0) = Trim(Comstr(0))
                    Comstr(1) = Trim(Comstr(1))
                    Comstr(2) = Trim(Comstr(2))
                    If Comstr(0) = "等于" Or Comstr(0) = "=" Then
                        If Comstr(1) = zt Then
                            ' Calling CmdDo here makes nested commands possible, and that includes
                            ' another condition.
                            CmdDo(Comstr(2))
                            Check_Zt = True
                        End If
                    Else
                        If Comstr(1) <> zt Then
                            CmdDo(Comstr(2))
                            Check_Zt = True
                        End If
                    End If
                End If
            End If
        Catch Org As Exception
            MsgBox("Check_Zt err-->" & Org.Message)
        End Try
    End Function


    ''' <summary>
    ''' Placeholders are matched case-insensitively. "%pass%" does not match inside "%pass2%"
    ''' because the next character differs.
    ''' </summary>
    Function ReplaceMyData(ByVal str As String) As String
        str = Replace(str, "%name%", OL.name, , , CompareMethod.Text)
        str = Replace(str, "%pass%", UserData.ReadData("jh_pass"), , , CompareMethod.Text)
        str = Replace(str, "%pass2%", UserData.ReadData("jh_pass2"), , , CompareMethod.Text)
        str = Replace(str, "%sex%", UserData.ReadData("jh_sex"), , , CompareMethod.Text)
        str = Replace(str, "%room%", UserData.ReadData("jh_room"), , , CompareMethod.Text)
        str = Replace(str, "%mdtx%", UserData.ReadData("jh_mdtx"), , , CompareMethod.Text)
        str = Replace(str, "%id%", OL.id, , , CompareMethod.Text)
        Return str
    End Function

    ''' <summary>
    ''' After the account placeholders are filled, each %rndN% becomes N random digits and each
    ''' %chrN% becomes N random letters a to z. An empty or non-positive N counts as 1, so
    ''' "a=%rnd4%" gives something like "a=0382". Data marked charset=utf-8 is encoded for JS, and
    ''' all other data is URL-encoded field by field.
    ''' </summary>
    Function DataForMat(ByVal str As String) As String
        str = ReplaceMyData(str)
        DataForMat = str
        Dim bpos As Long = 0
        Dim str2 As String = str
        bpos = InStr(str, "%rnd")
        Do While bpos > 0
            ' The token runs from "%rnd" through the next "%", so the count is read from a token
            ' such as "%rnd4%".
            Dim rndpos As Long = InStr(bpos + 1, str2, "%", CompareMethod.Text)
            If rndpos <= 0 Then Exit Do
            Dim Str3 As String = Mid(str2, bpos, rndpos - bpos + 1)
            Dim num As String = Separation(Str3)
            If num = "" Then num = "1"
            Dim icount As Long = CLng(num)
            If icount <= 0 Then icount = 1
            Dim temp As String = ""

            For i As Long = 1 To icount
                Randomize() ''产生随机种子
                temp = temp & ((Int(Rnd() * (10))).ToString)
            Next i

            ' Replace changes every copy of the token at once, so repeated identical tokens such
            ' as two "%rnd3%" get the same value.
            str = Replace(str, Str3, temp, , , CompareMethod.Text)
            ' Searching resumes in str2, the unchanged copy, so positions stay valid while str
            ' grows or shrinks through replacements.
            bpos = InStr(rndpos, str2, "%rnd", CompareMethod.Text)
        Loop

        str2 = str
        bpos = InStr(str, "%chr")
        Do While bpos > 0
            Dim chrpos As Long = InStr(bpos + 1, str2, "%", CompareMethod.Text)
            If chrpos <= 0 Then Exit Do
            Dim Str3 As String = Mid(str2, bpos, chrpos - bpos + 1)
            Dim num As String = Separation(Str3)
            If num = "" Then num = "1"
            Dim icount As Long = CLng(num)
            If icount <= 0 Then icount = 1
            Dim temp As String = ""

            For i As Long = 1 To icount
                Randomize() ''产生随机种子
                ' Rnd() * 26 + 97 falls in 97 to 122, which are the character codes of "a" to "z".
                temp = temp & (Chr(CInt(Int(Rnd() * 26 + 97))))
            Next i
            str = Replace(str, Str3, temp, , , CompareMethod.Text)
            bpos = InStr(chrpos, str2, "%chr", CompareMethod.Text)
        Loop

        If InStr(str, "charset=utf-8", CompareMethod.Text) > 0 Then
            Return UTF8Encode_ForJs(str)
        End If

        Return UrlEncodeData(str)
    End Function

    Function UrlEncodeData(ByVal str As String) As String
        If str = "" Then Return str
        ' CRLF and bare LF both become CR before the split, so every line ending is sent the same
        ' way.
        str = Replace(Replace(str, vbCrLf, vbCr), vbLf, vbCr)
        Dim temp As String()
        temp = Split(str, "&")
        str = ""
        For i As Long = 0 To UBound(temp)
            ' Only the value is URL-encoded; the first "=" ends the name, so the value keeps its own
            ' "=". A part with no "=" is dropped, so "a=1&b" becomes "a=1".
            Dim aa = Split(temp(i), "=", 2)
            If UBound(aa) > 0 Then
                If str = "" Then
                    str = aa(0) & "=" & URLEncode(aa(1))
                Else
                    str = str & "&" & aa(0) & "=" & URLEncode(aa(1))
                End If
            End If

        Next
        Return str
    End Function
#End Region
    ''' <summary>
    ''' Only the first alert('...'); in msg is used. Its text gets the 【消息】 prefix and is shown only
    ''' when OL.Says_show is set and the form has a handle. Invoke passes it to the UI thread, so a
    ''' worker thread can call this method, and any error is swallowed.
    ''' </summary>
    Public Sub Show_alertMess(ByVal msg As String)
        Dim pstart As Long = 0
        Dim pend As Long = 0
        Dim sstr As String = ""
        pstart = InStr(msg, "alert('", CompareMethod.Text)
        If pstart > 0 Then
            pend = InStr(pstart, msg, "');", CompareMethod.Text)
            If pend > 0 Then
                Try
                    pstart = pstart + Len("alert('")
                    sstr = "【消息】" & Mid(msg, pstart, pend - pstart)
                    If OL.Says_show Then
                        If Me.IsHandleCreated Then
                            Me.Invoke(New Says_SHowTOtxt_OK(AddressOf Says_SHowTOtxt_OK2), sstr)
                        End If
                    End If
                Catch ex As Exception

                End Try
            End If
        End If
    End Sub
End Class
