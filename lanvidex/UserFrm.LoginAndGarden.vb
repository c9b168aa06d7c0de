' Drives a scripted session against a web chat game site, where pages, methods, request bodies and
' expected keywords come from GetINI settings and every HTTP exchange goes through SockExe2.
' LogIn5ajh runs a fixed sequence and returns a numeric status code: fetch the index page
' (following a "var old_url=" redirect), check the response's Date line against the local clock
' and a built-in expiry, post the login form, then open the chat page. The garden and pig routines
' each load a referer page with actid=-1, inspect that page, then post follow-up actions whose
' actid and flowerid are filled into templates. add_Text logs either straight into Msg_RichText
' through Invoke or into the shared OL.TextMsg buffer, depending on Me_is_load, and delay waits
' while still pumping the form's messages.
Partial Public Class UserFrm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Chooses the route in add_Text: when True, log lines go through Invoke into Msg_RichText;
    ''' when False, they accumulate in OL.TextMsg.
    ''' </summary>
    Public Me_is_load As Boolean
    ''' <summary>
    ''' Guards only the OL.TextMsg append in add_Text's not-loaded branch; the Invoke branch does
    ''' not take it.
    ''' </summary>
    Private TextMsg_lock As New Object
    Friend WithEvents Msg_RichText As System.Windows.Forms.RichTextBox


    ''' <summary>
    ''' Returns 1 on success and distinct nonzero codes for each failure stage: 400 index keyword
    ''' missing, 7 no Date line or unmatched login failure, 556 unparseable date,
    ''' 115/118/117/127/119 date and token checks, 2/10/13/3/5 specific login error keywords. It
    ''' stays 0 when the Date text is empty or when the chat page fails without matching the
    ''' configured fail words. Password and myn are trimmed here.
    ''' </summary>
    Public Function LogIn5ajh(ByVal Password As String, ByVal myn As String) As Int16
        LogIn5ajh = 0
        Password = Trim(Password)
        myn = Trim(myn)


        Dim Chk_Str_lvl As String
        Dim Chk_Str_hy As String
        Dim Chk_Str_hy2 As String
        Dim Chk_Str_hf As String
        Dim Html_str As String
        Dim Start As Long
        Dim str_cc3 As String
        Dim str_cc_data As String
        Dim R_html As String
        Dim vipStr, nvipstr As String
        Dim Cc As String
        Dim myjsfx As String


        Chk_Str_lvl = ""
        Chk_Str_hy = ""
        Chk_Str_hy2 = ""
        Chk_Str_hf = ""

        Dim myrq As Date
        myrq = CDate("2005-01-01")
        Dim jhstate, jhstate1, jhstate2 As String

        jhstate = "2013-01-28"
        jhstate1 = "2013-01-29"
        jhstate2 = "2001-01-30"
        nvipstr = ""
        Cc = ""
        str_cc_data = ""
        myjsfx = "20"
        ' Assembles the expiry date string piece by piece. It is shown on DispFrmWh.Label3, then
        ' used by the expiry comparison and by checkToken.
        myjsfx = myjsfx & "23" & "-"
        myjsfx = myjsfx & "7" & "-"
        myjsfx = myjsfx & "30"


        Call DispFrmWh.setLabel(DispFrmWh.Label3, "到期时间：" + myjsfx)

        '判断首页
        Dim jh_index As String
        jh_index = ""
        Dim jh_chk_indexMethon As String
        jh_chk_indexMethon = ""
        Dim jh_chk_indexkeywords As String
        jh_chk_indexkeywords = ""



        jh_index = GetINI("jh_login_indexpage", "/index.asp")
        jh_chk_indexMethon = GetINI("jh_login_indexMethon", "GET")
        jh_chk_indexkeywords = GetINI("jh_login_indexkeyword", "")


        If jh_chk_indexkeywords = "无" Then
            jh_chk_indexkeywords = ""
        End If

        str_cc_data = SockExe2(jh_index, jh_chk_indexMethon, "", "", jh_chk_indexkeywords, 30)

        If InStr(str_cc_data, "var old_url=", CompareMethod.Text) > 0 Then
            Start = InStr(str_cc_data, "var old_url=", CompareMethod.Text)
            Start = Start + Len("var old_url=")

            ' Start has just had a positive length added, so this test only fails if the
            ' arithmetic wraps.
            If Start > 0 Then
                Dim endPosiont As Long
                endPosiont = InStr(CInt(Start), str_cc_data, ";", CompareMethod.Text)
                If endPosiont > 0 Then
                    Dim jh_url As String
                    jh_url = Mid(str_cc_data, CInt(Start), CInt(endPosiont - Start))
                    jh_url = Replace(jh_url, "'", "")
                    If InStr(jh_url, "http://" + JH_Data.host, CompareMethod.Text) > 0 Then
                        jh_url = Replace(jh_url, "http://" + JH_Data.host, "", 1, -1, CompareMethod.Text)
                    End If
                    str_cc_data = SockExe2(jh_url, jh_chk_indexMethon, "", "", jh_chk_indexkeywords, 30)
                End If
            End If
        End If

        Dim tempChat As ChatClass = New ChatClass
        If jh_chk_indexkeywords <> "" Then
            If Not tempChat.CheckKeyWords(str_cc_data, jh_chk_indexkeywords) Then
                LogIn5ajh = 400
                Exit Function
            End If
        End If

        '检查时间
        Start = InStr(str_cc_data, "Date: ", CompareMethod.Text)
        If Start > 0 Then
            Dim startTime As Long
            Dim endTime As Long
            startTime = InStr(CInt(Start), str_cc_data, ",", CompareMethod.Text)
            If startTime > 0 Then
                endTime = InStr(CInt(startTime), str_cc_data, vbCrLf, CompareMethod.Text)
                If endTime > 0 Then
                    Chk_Str_lvl = Trim(Mid(str_cc_data, CInt(startTime + 1), CInt(endTime - startTime)))
                    Try
                        myrq = CDate(Chk_Str_lvl)
                    Catch ex As Exception
                        LogIn5ajh = 556
                        Exit Function
                    End Try

                End If
            End If
        Else
            LogIn5ajh = 7
            Exit Function
        End If

        If Chk_Str_lvl = "" Then
            Exit Function
        End If
        Try
            Dim endDate As Date
            endDate = CDate(myjsfx)

            ' Requires the two fixed state dates to be exactly one day apart in either direction;
            ' otherwise the code is 115.
            If Math.Abs(DateDiff("d", CDate(jhstate), CDate(jhstate1))) <> 1 Then
                LogIn5ajh = 115
                Exit Function
            End If

            '检查系统日期
            If Math.Abs(DateDiff("d", myrq, Now)) > 5 Then
                LogIn5ajh = 118
                add_Text("date1=" + myrq.ToString)
                Exit Function
            End If

            '检查过期
            If DateDiff("d", CDate(myjsfx), myrq) > 0 Then
                LogIn5ajh = 117
                Exit Function
            End If

            If checkToken(myjsfx, myrq) <> True Then
                LogIn5ajh = 127
                Exit Function
            End If

        Catch ex As Exception
            LogIn5ajh = 119
            Exit Function
        End Try

        '检查登录
        Dim chk_CheckPage As String
        chk_CheckPage = ""
        Dim checkMethon As String
        checkMethon = ""
        Dim chk_CheckData As String
        chk_CheckData = ""
        Dim resultStr As String
        resultStr = ""
        Dim resultStr2 As String
        resultStr2 = ""
        Dim resultOk As String
        resultOk = ""

        Dim kecklvl As Boolean
        kecklvl = False
        chk_CheckPage = GetINI("jh_logincheckpage", "/check.asp")
        checkMethon = GetINI("jh_logincheckmethon", "POST")
        ' The default body template has $regjm1$, %name% and %pass% placeholders. GetInputValue is
        ' handed the index page HTML before DataForMat formats the result, so form values are
        ' taken from the page that was just fetched.
        chk_CheckData = GetINI("jh_logincheckdata", "regjm1=$regjm1$&name=%name%&pass=%pass%&regjm2=$regjm1$")
        chk_CheckData = tempChat.GetInputValue(str_cc_data, chk_CheckData)
        chk_CheckData = DataForMat(chk_CheckData)
        resultOk = GetINI("jh_logincheckkeyword", "chat/jhchat.asp")
        str_cc_data = SockExe2(chk_CheckPage, checkMethon, chk_CheckData, "http://%host%", resultOk, 30)


        ' With an empty success keyword, kecklvl stays False and the response is always run
        ' through the error-keyword checks below.
        If resultOk <> "" Then
            kecklvl = tempChat.CheckKeyWords(str_cc_data, resultOk)
        End If

        resultStr = ""
        Dim Chat_KeyWords As String
        ' Error keyword groups are tested in a fixed order and the first match decides the code. A
        ' page that matches several groups therefore reports the earliest one, and a page matching
        ' none ends as 7.
        If kecklvl = False Then
            If tempChat.CheckErrWords(str_cc_data, "jh_loginerronline") Then
                LogIn5ajh = 2
                Exit Function
            End If

            If tempChat.CheckErrWords(str_cc_data, "jh_loginpasserr") Then
                LogIn5ajh = 10
                Exit Function
            End If

            If tempChat.CheckErrWords(str_cc_data, "jh_loginnojoin") Then
                LogIn5ajh = 13
                Exit Function
            End If

            If tempChat.CheckErrWords(str_cc_data, "jh_logindead") Then
                LogIn5ajh = 3
                Exit Function
            End If

            If tempChat.CheckErrWords(str_cc_data, "jh_loginlaofan") Then
                LogIn5ajh = 5
                Exit Function
            End If

            If tempChat.CheckErrWords(str_cc_data, "jh_loginotherErr") Then
                LogIn5ajh = 7
                Exit Function
            End If

            ' LogIn5ajh is still 0 here because every earlier non-zero assignment exits, so this
            ' branch always returns 7.
            If LogIn5ajh = 0 Then
                LogIn5ajh = 7
                Exit Function
            End If


        End If

        '登录
        Dim Youxi_Url As String
        Youxi_Url = ""
        Dim Youxi_methon As String
        Youxi_methon = ""


        Youxi_Url = GetINI("jh_loginchaturl", "")
        Youxi_methon = GetINI("jh_loginchatmethon", "")
        Chat_KeyWords = GetINI("jh_loginchatkeywords", "")
        resultStr = GetINI("jh_loginchatfailWords", "")

        Dim trying As String
        ' Only a case-insensitive "true" enables the extra chat-page attempt in the Else branch;
        ' any other value, including empty, counts as false.
        trying = LCase(GetINI("jh_loginchattry", ""))
        If trying <> "true" Then
            trying = "false"
        End If

        str_cc_data = SockExe2(Youxi_Url, Youxi_methon, "", "", Chat_KeyWords, 30)

        ' An empty reply gets one more attempt after 3 seconds; this is separate from the
        ' jh_loginchattry retry.
        If str_cc_data = "" Then
            System.Threading.Thread.Sleep(3000)
            str_cc_data = SockExe2(Youxi_Url, Youxi_methon, "", "", Chat_KeyWords, 30)

        End If

        ' Success sets OL.mydown to 3 and logs the login message.
        If tempChat.CheckKeyWords(str_cc_data, Chat_KeyWords) Then
            LogIn5ajh = 1
            OL.mydown = 3
            add_Text("登陆成功")

        Else
            If trying = "true" Then
                str_cc_data = SockExe2(Youxi_Url, Youxi_methon, "", "", Chat_KeyWords, 30)
                If tempChat.CheckKeyWords(str_cc_data, Chat_KeyWords) Then
                    LogIn5ajh = 1
                    OL.mydown = 3
                    add_Text("登陆成功")
                    Exit Function
                End If
            End If

            ' Code 7 is set only when fail words are configured and found; otherwise the result
            ' stays 0, which callers cannot tell apart from the early empty-date exit.
            If tempChat.CheckKeyWords(str_cc_data, resultStr) And resultStr <> "" Then
                LogIn5ajh = 7
                add_Text("失败关键字:" & resultStr)
            Else

            End If
        End If

    End Function


    ''' <summary>
    ''' Runs on the UI thread through Invoke from add_Text. The box is wiped once it passes 800
    ''' lines, so older history is dropped all at once rather than trimmed line by line.
    ''' </summary>
    Public Sub WriteToTextMsg2(ByVal msg As String)
        If Msg_RichText.Lines.Length > 800 Then
            Msg_RichText.Clear()
        End If
        Msg_RichText.Text = Msg_RichText.Text + msg
    End Sub

    ''' <summary>
    ''' Does nothing unless Sjjh_System_Test_Sw is set. Each message gets a trailing "(yyyy-MM-dd
    ''' HH:mm:ss)" timestamp and CR/LF before it is routed.
    ''' </summary>
    Public Sub add_Text(ByVal str As String)
        If Not Sjjh_System_Test_Sw Then
            Exit Sub
        End If

        str = str + " (" + Format$(Now, "yyyy-MM-dd HH:mm:ss") + ")" + vbCrLf
        If Me_is_load Then
            ' Invoke blocks the calling thread until WriteToTextMsg2 finishes on the form's
            ' thread, so the box is only touched on that thread.
            Me.Invoke(New WriteToTextMsg(AddressOf WriteToTextMsg2), str)
        Else
            SyncLock TextMsg_lock
                ' The buffer is emptied once it exceeds 30000 characters, and the new line is then
                ' appended to the empty buffer.
                If Len(OL.TextMsg) > 30000 Then OL.TextMsg = ""
                OL.TextMsg = OL.TextMsg + str
            End SyncLock
        End If
    End Sub

    ''' <summary>
    ''' Returns "" when finds is absent. From the first match of finds it copies up to lens
    ''' characters, drops everything through starts if starts occurs after the first character, then
    ''' cuts before the first ends. For example, html "x a=&lt;b&gt;42&lt;/b&gt;", finds "a=",
    ''' starts "&lt;b&gt;", ends "&lt;/b&gt;", lens 20 gives "a=&lt;b&gt;42&lt;/b&gt;", then
    ''' "42&lt;/b&gt;", then "42".
    ''' </summary>
    Public Function Get_Str_html(ByVal html As String, ByVal finds As String, ByVal starts As String, _
                                 ByVal ends As String, ByVal lens As Integer) As String
        Dim Start As Long
        Dim strt_cc As String
        Start = 0
        Get_Str_html = ""
        strt_cc = ""

        Start = InStr(html, finds, CompareMethod.Text)
        If Start <= 0 Then Exit Function
        ' An empty starts defaults to finds. Because finds sits at position 1 of the slice, the
        ' Start > 1 test then leaves the slice unstripped.
        If starts = "" Then starts = finds
        If Len(html) < lens Then lens = Len(html)
        strt_cc = Mid(html, CInt(Start), lens)

        Start = InStr(strt_cc, starts, CompareMethod.Text)
        ' The remaining length is Len - (Start + Len(starts)) + 1, which keeps exactly the text
        ' after starts to the end of the slice.
        If Start > 1 Then strt_cc = Mid(strt_cc, CInt(Start + Len(starts)), CInt(Len(strt_cc) - (Start + Len(starts)) + 1))

        Start = InStr(strt_cc, ends, CompareMethod.Text)
        If Start >= 1 Then strt_cc = Mid(strt_cc, 1, CInt(Start - 1))
        Get_Str_html = strt_cc

        strt_cc = ""
    End Function

    ''' <summary>
    ''' Requests the save page with a referer made from the host placeholder plus the configured
    ''' path. When the success keywords match, it stamps the current time into the list entry for
    ''' OL.name. It returns False only when the "jh_savevalue" + "failwords" keyword group matches
    ''' the response, and True otherwise, even if neither group matched.
    ''' </summary>
    Public Function Save_Value() As Boolean

        Dim Save_Page As String
        Save_Page = ""
        Dim Save_methon As String
        Save_methon = ""
        Dim save_Data As String
        save_Data = ""
        Dim save_Refererurl As String
        save_Refererurl = ""
        Dim fail_words As String
        fail_words = ""
        Dim result_data As String
        result_data = ""
        Dim temp_str1 As String
        temp_str1 = "jh_savevalue"


        Save_Page = GetINI(temp_str1 + "Url", "")
        Save_methon = GetINI(temp_str1 + "Methon", "")
        save_Refererurl = GetINI(temp_str1 + "Refererurl", "")
        fail_words = GetINI(temp_str1 + "failwords", "")

        ' The literal keyword list is what SockExe2 receives; entries are separated by "##".
        result_data = SockExe2(Save_Page, Save_methon, "", "http://%host%" & save_Refererurl, "</html>##>升级计算公式:等级##error.asp?id=##", 30)

        Dim mychat As ChatClass

        mychat = New ChatClass

        If mychat.CheckKeyWords(result_data, GetINI(temp_str1 + "keywords", "")) Then
            Set_list_zt(OL.name, ListType.savevalue, Format$(Now, "MM-dd HH:mm"))
        End If

        If mychat.CheckErrWords(result_data, temp_str1 + "failwords") Then
            Return False
        End If

        Return True

    End Function


    ''' <summary>
    ''' Reads the garden page with actid=-1, then branches on check_hua100. A result of 100 or more
    ''' first harvests with actid=10. Both 100-plus and 0 then check the seed count, buy seeds when
    ''' fewer than 25 remain, and sow with actid=12. Results 1 to 99 do nothing beyond the first
    ''' request.
    ''' </summary>
    Public Sub ZhongHua()
        Dim myjiance_features As check_hua_Class
        Dim R_html As String
        Dim keyPrefix As String
        Dim refstr As String
        Dim refKeywords As String
        Dim refMethon As String

        refstr = ""
        refKeywords = ""
        R_html = ""
        refMethon = ""
        keyPrefix = "jh_hua"
        refstr = GetINI(keyPrefix & "refererurl", "")
        refstr = Trim(LCase(refstr))
        ' The page path is lower-cased before the URL-encoded OL.name replaces %name%, so the
        ' encoded name keeps its case.
        refstr = Replace(refstr, "%name%", URLEncode(OL.name))
        refMethon = GetINI(keyPrefix & "referermethon", "")
        refKeywords = GetINI(keyPrefix & "refererkeywords", "")

        addmsg(1, "正在种花...")
        delay(3500)
        R_html = SockExe2(refstr, refMethon, "actid=-1&flowerid=-1", "Referer: http://%host%/garden/hua.asp", "", 5)

        myjiance_features = New check_hua_Class
        ' check_hua_Class receives this form through win before any of its methods run.
        myjiance_features.win = Me

        Dim mynum As Long
        mynum = myjiance_features.check_hua100(R_html)

        If mynum >= 100 Or mynum = 0 Then

            addmsg(1, "正在收花...")
            If mynum >= 100 Then
                delay(3500)
                SockExe2(refstr, refMethon, "actid=10&flowerid=-1", "Referer: http://%host%/garden/hua.asp", "", 5)
            End If

            Dim zongzi_sum As Long
            ' The seed count comes from the page read before the harvest, not from a fresh one.
            zongzi_sum = myjiance_features.get_zongzi(R_html)
            Console.Write(zongzi_sum & vbCrLf)
            If zongzi_sum < 25 Then
                CmdDo("/买花种子$")
            End If

            addmsg(1, "正在播种...")
            delay(3500)
            SockExe2(refstr, refMethon, "actid=12&flowerid=-1", "Referer: http://%host%/garden/hua.asp", "", 5)
            delay(3500)
        End If

    End Sub

    ''' <summary>
    ''' Each call builds a new check_hua_Class bound to this form, so nothing is carried between
    ''' calls.
    ''' </summary>
    Public Sub dangwuping()
        Dim myjiance_features As check_hua_Class
        myjiance_features = New check_hua_Class
        myjiance_features.win = Me
        myjiance_features.dangwppin()
    End Sub

    ''' <summary>
    ''' Sleeps in 10 ms steps while pumping Windows messages, so the form stays responsive. The step
    ''' count is i / 10, rounded by CLng and at least 1: 3500 gives 350 steps, about 3.5 s, and 0 to
    ''' 5 give one step.
    ''' </summary>
    Public Sub delay(ByVal i As Long)
        i = CLng(i / 10)
        If i <= 0 Then
            i = 1
        End If
        While (True)
            Application.DoEvents()
            System.Threading.Thread.Sleep(10)
            i = i - 1
            If i <= 0 Then Exit While
        End While
    End Sub



    ''' <summary>
    ''' Loads the pig page and, only if its keywords match, parses it with GetHua. An array with
    ''' upper bound 1 sends actid 8 then 7 for flowerid 0. Upper bounds 2 to 23 only log an error.
    ''' Otherwise slots 0 to 24 are scanned and one request is sent, for the first slot whose fourth
    ''' comma field is an action id from 1 to 5.
    ''' </summary>
    Public Sub YuangZhu22()
        Dim mychat As ChatClass
        Dim hua_ref_Page As String
        hua_ref_Page = ""
        Dim hua_ref_methon As String
        hua_ref_methon = ""
        Dim hua_ref_keywords As String
        hua_ref_keywords = ""
        Dim hua_ref_r_html As String
        hua_ref_r_html = ""
        Dim hua_get_r_html As String
        hua_get_r_html = ""
        Dim hua_get_Page As String
        hua_get_Page = ""
        Dim hua_get_methon As String
        hua_get_methon = ""
        Dim hua_get_data As String
        hua_get_data = ""
        Dim cur_str As String
        cur_str = ""

        Dim keyPrefix As String
        keyPrefix = "jh_zhu"
        hua_ref_Page = GetINI(keyPrefix + "refererurl", "")
        hua_ref_Page = Trim(LCase(hua_ref_Page))
        hua_ref_Page = Replace(hua_ref_Page, "%name%", URLEncode(OL.name))
        hua_ref_methon = GetINI(keyPrefix + "referermethon", "")
        hua_ref_keywords = GetINI(keyPrefix + "refererkeywords", "")

        hua_ref_r_html = SockExe2(hua_ref_Page, hua_ref_methon, "actid=-1&flowerid=-1", "Referer: http://%host%/pig/hua.asp", "", 5)

        mychat = New ChatClass

        If mychat.CheckKeyWords(hua_ref_r_html, hua_ref_keywords) Then

            Dim hua_data() As String
            hua_data = mychat.GetHua(hua_ref_r_html)

            hua_get_Page = GetINI(keyPrefix + "url", "")
            hua_get_Page = Trim(LCase(hua_get_Page))
            hua_get_Page = Replace(hua_get_Page, "%name%", URLEncode(OL.name))
            hua_get_methon = GetINI(keyPrefix + "methon", "")
            hua_get_data = GetINI(keyPrefix + "data", "")

            ' Only the first of the two requests is passed through DataForMat; the actid 7 request
            ' is sent with the raw template text.
            If UBound(hua_data) = 1 Then
                cur_str = Replace(Replace(hua_get_data, "%actid%", "8"), "%flowerid%", "0")
                cur_str = DataForMat(cur_str)
                hua_ref_r_html = SockExe2(hua_get_Page, hua_get_methon, cur_str, "Referer: http://%host%/pig/hua.asp", "</script>##", 10)
                cur_str = Replace(Replace(hua_get_data, "%actid%", "7"), "%flowerid%", "0")
                hua_ref_r_html = SockExe2(hua_get_Page, hua_get_methon, cur_str, "Referer: http://%host%/pig/hua.asp", "</script>##", 10)
            ElseIf UBound(hua_data) < 24 Then
                add_Text("养猪失败,下标超界")
            Else

                Dim arr_data() As String
                Dim i As Long
                For i = 0 To 24


                    arr_data = Split(hua_data(i), ",")
                    ' Rows with four or more fields qualify here; ZhongHua22 requires exactly
                    ' four.
                    If UBound(arr_data) >= 3 Then

                        Dim select_act_id As Long
                        select_act_id = 0

                        Try
                            ' A non-numeric fourth field throws in CLng and is treated as 0, which
                            ' the range test then skips.
                            select_act_id = CLng(arr_data(3))
                        Catch ex As Exception
                            select_act_id = 0
                        End Try

                        If select_act_id > 0 And select_act_id < 6 Then


                            cur_str = Replace(hua_get_data, "%actid%", CStr(select_act_id))
                            cur_str = Replace(cur_str, "%flowerid%", CStr(i))
                            hua_get_r_html = SockExe2(hua_get_Page, hua_get_methon, cur_str, "Referer: http://%host%/pig/hua.asp", "", 10)
                            ' Stops after the first actionable slot, so at most one pig action is
                            ' sent per call.
                            Exit For
                        End If

                    End If

                Next
            End If

        Else
            add_Text("养猪失败,没有关键字:" & hua_ref_keywords)
        End If

    End Sub

    ''' <summary>
    ''' After the pig page's keywords are confirmed, it always sends actid 10 and then actid 12 for
    ''' flowerid 1, without reading either reply.
    ''' </summary>
    Public Sub YuangZhu3()
        Dim mychat As ChatClass
        Dim hua_ref_Page As String
        hua_ref_Page = ""
        Dim hua_ref_methon As String
        hua_ref_methon = ""
        Dim hua_ref_keywords As String
        hua_ref_keywords = ""
        Dim hua_ref_r_html As String
        hua_ref_r_html = ""
        Dim hua_get_r_html As String
        hua_get_r_html = ""
        Dim hua_get_Page As String
        hua_get_Page = ""
        Dim hua_get_methon As String
        hua_get_methon = ""
        Dim hua_get_data As String
        hua_get_data = ""
        Dim cur_str As String
        cur_str = ""

        Dim keyPrefix As String
        keyPrefix = "jh_zhu"
        hua_ref_Page = GetINI(keyPrefix + "refererurl", "")
        hua_ref_Page = Trim(LCase(hua_ref_Page))
        hua_ref_Page = Replace(hua_ref_Page, "%name%", URLEncode(OL.name))
        hua_ref_methon = GetINI(keyPrefix + "referermethon", "")
        hua_ref_keywords = GetINI(keyPrefix + "refererkeywords", "")

        hua_ref_r_html = SockExe2(hua_ref_Page, hua_ref_methon, "actid=-1&flowerid=-1", "Referer: http://%host%/pig/hua.asp", "", 5)

        mychat = New ChatClass

        If mychat.CheckKeyWords(hua_ref_r_html, hua_ref_keywords) = False Then
            add_Text("养猪失败,没有关键字:" & hua_ref_keywords)
            Exit Sub
        End If

        hua_get_Page = GetINI(keyPrefix + "url", "")
        hua_get_Page = Trim(LCase(hua_get_Page))
        hua_get_Page = Replace(hua_get_Page, "%name%", URLEncode(OL.name))
        hua_get_methon = GetINI(keyPrefix + "methon", "")
        hua_get_data = GetINI(keyPrefix + "data", "")


        cur_str = Replace(hua_get_data, "%actid%", "10")
        cur_str = Replace(cur_str, "%flowerid%", "1")
        hua_get_r_html = SockExe2(hua_get_Page, hua_get_methon, cur_str, "Referer: http://%host%/pig/hua.asp", "", 10)
        cur_str = Replace(hua_get_data, "%actid%", "12")
        cur_str = Replace(cur_str, "%flowerid%", "1")


        hua_get_r_html = SockExe2(hua_get_Page, hua_get_methon, cur_str, "Referer: http://%host%/pig/hua.asp", "", 10)
    End Sub

    ''' <summary>
    ''' Garden version of the GetHua slot scan. Unlike YuangZhu22, it acts on every slot whose row
    ''' has exactly four fields and an action id from 1 to 5, pausing 1 s after each request.
    ''' </summary>
    Public Sub ZhongHua22()
        Dim mychat As ChatClass
        Dim hua_ref_Page As String
        hua_ref_Page = ""
        Dim hua_ref_methon As String
        hua_ref_methon = ""
        Dim hua_ref_keywords As String
        hua_ref_keywords = ""
        Dim hua_ref_r_html As String
        hua_ref_r_html = ""
        Dim hua_get_r_html As String
        hua_get_r_html = ""
        Dim hua_get_Page As String
        hua_get_Page = ""
        Dim hua_get_methon As String
        hua_get_methon = ""
        Dim hua_get_data As String
        hua_get_data = ""
        Dim cur_str As String
        cur_str = ""

        Dim keyPrefix As String
        keyPrefix = "jh_hua"
        hua_ref_Page = GetINI(keyPrefix + "refererurl", "")
        hua_ref_Page = Trim(LCase(hua_ref_Page))
        hua_ref_Page = Replace(hua_ref_Page, "%name%", URLEncode(OL.name))
        hua_ref_methon = GetINI(keyPrefix + "referermethon", "")
        hua_ref_keywords = GetINI(keyPrefix + "refererkeywords", "")

        hua_ref_r_html = SockExe2(hua_ref_Page, hua_ref_methon, "actid=-1&flowerid=-1", "Referer: http://%host%/garden/hua.asp", "", 5)

        mychat = New ChatClass

        If mychat.CheckKeyWords(hua_ref_r_html, hua_ref_keywords) = False Then
            add_Text("种花失败,没有关键字:" & hua_ref_keywords)
            Exit Sub
        End If

        Dim hua_data() As String
        hua_data = mychat.GetHua(hua_ref_r_html)

        hua_get_Page = GetINI(keyPrefix + "url", "")
        hua_get_Page = Trim(LCase(hua_get_Page))
        hua_get_Page = Replace(hua_get_Page, "%name%", URLEncode(OL.name))
        hua_get_methon = GetINI(keyPrefix + "methon", "")
        ' The data template is lower-cased and trimmed, so the placeholders are replaced
        ' case-insensitively below.
        hua_get_data = LCase(Trim(GetINI(keyPrefix + "data", "")))

        If UBound(hua_data) = 1 Then
            cur_str = Replace(Replace(hua_get_data, "%actid%", "8"), "%flowerid%", "0")
            hua_ref_r_html = SockExe2(hua_get_Page, hua_get_methon, cur_str, "Referer: http://%host%/garden/hua.asp", "</script>##", 10)

            cur_str = Replace(Replace(hua_get_data, "%actid%", "7"), "%flowerid%", "0")
            hua_ref_r_html = SockExe2(hua_get_Page, hua_get_methon, cur_str, "Referer: http://%host%/garden/hua.asp", "</script>##", 10)

        ElseIf UBound(hua_data) < 24 Then
            add_Text("种花失败,下标超界")
        Else

            Dim arr_data() As String
            Dim i As Long
            ' Indexes 0 to 24 are safe here because the branches above have already excluded an
            ' upper bound below 24.
            For i = 0 To 24


                arr_data = Split(hua_data(i), ",")
                If UBound(arr_data) = 3 Then

                    Dim select_act_id As Long
                    select_act_id = 0

                    Try
                        select_act_id = CLng(arr_data(3))
                    Catch ex As Exception
                        select_act_id = 0
                    End Try

                    If select_act_id > 0 And select_act_id < 6 Then


                        cur_str = Replace(hua_get_data, "%actid%", CStr(select_act_id), 1, -1, CompareMethod.Text)
                        cur_str = Replace(cur_str, "%flowerid%", CStr(i), 1, -1, CompareMethod.Text)
                        hua_get_r_html = SockExe2(hua_get_Page, hua_get_methon, cur_str, "Referer: http://%host%/garden/hua.asp", "", 10)
                        delay(1000)

                    End If

                End If

            Next
        End If

    End Sub


    ''' <summary>
    ''' Pig counterpart of ZhongHua: the same check_hua100 thresholds, the same 25-seed restock
    ''' rule, and bodies passed through DataForMat. After sowing it waits 2 s and calls dangwuping.
    ''' </summary>
    Public Sub YuangZhu()
        Dim myjiance_features As check_hua_Class
        Dim R_html As String
        Dim keyPrefix As String
        Dim refstr As String
        Dim refKeywords As String
        Dim refMethon As String

        refstr = ""
        refKeywords = ""
        refMethon = ""
        R_html = ""
        keyPrefix = "jh_zhu"
        refstr = GetINI(keyPrefix & "refererurl", "")
        refstr = Trim(LCase(refstr))
        refstr = Replace(refstr, "%name%", URLEncode(OL.name))
        refMethon = GetINI(keyPrefix & "referermethon", "")
        refKeywords = GetINI(keyPrefix & "refererkeywords", "")

        addmsg(1, "正在喂猪...")
        delay(3300)

        R_html = SockExe2(refstr, refMethon, DataForMat("actid=-1&flowerid=-1"), "Referer: http://%host%/pig/hua.asp", "", 5)

        myjiance_features = New check_hua_Class
        myjiance_features.win = Me


        Dim mynum As Long

        mynum = myjiance_features.check_hua100(R_html)

        If mynum >= 100 Or mynum = 0 Then
            If mynum >= 100 Then
                delay(3200)
                SockExe2(refstr, refMethon, DataForMat("actid=10&flowerid=-1"), "Referer: http://%host%/pig/hua.asp", "", 5)
            End If
            Dim zongzi_sum As Long
            zongzi_sum = myjiance_features.get_zongzi(R_html)

            If zongzi_sum < 25 Then
                CmdDo("/买猪种子$")
            End If

            delay(3300)
            SockExe2(refstr, refMethon, DataForMat("actid=12&flowerid=-1"), "Referer: http://%host%/pig/hua.asp", "", 5)

            delay(2000)
            dangwuping()
        End If

    End Sub

End Class
