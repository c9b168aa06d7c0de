Imports System.Drawing
Imports System.Windows.Forms
Imports System.Runtime.InteropServices


Partial Public Class FormChat
    Inherits System.Windows.Forms.Form

    Public HTM_HANG As Long

    Friend WithEvents CheckBox3 As System.Windows.Forms.CheckBox

    ''' <summary>
    ''' Returns "" for a blank message and otherwise the server's reply. It fills the placeholders
    ''' of the jh_chatData template, posts it, and then passes the reply to Html_gettime and
    ''' TTnew_Pro, so chat records in the reply are shown like polled ones.
    ''' </summary>
    Public Function Talk(ByVal SayTmp As String, ByVal addsays As String, ByVal toWho As String, ByVal SayColor As String, ByVal Addwordcolor As String, ByVal towhoway As Integer) As String
        Talk = ""
        Dim post_rtn As String
        Dim myUrl, myMethon, RefererUrl, postdata As String


        If Trim(SayTmp) = "" Then
            Exit Function
        End If
        If addsays = "" Then
            addsays = "对"
        End If

        ' An empty colour gets a default that is also stored in OL.SayLimit. A colour the caller
        ' supplies is used but not stored.
        If SayColor = "" Then
            SayColor = "000000"
            OL.SayLimit.saycolor = SayColor
        End If
        If Addwordcolor = "" Then
            Addwordcolor = "0000FF"
            OL.SayLimit.wordcolor = Addwordcolor
        End If
        ' Normalises the mode to 0 or 1, so 2 or -1 both become 1.
        If towhoway <> 0 Then
            towhoway = 1
        End If

        postdata = ""
        myUrl = ""
        myMethon = ""
        RefererUrl = ""
        myUrl = GetINI("jh_chatUrl", "")
        myMethon = GetINI("jh_chatMethon", "")
        RefererUrl = GetINI("jh_chatRefererurl", "")
        postdata = GetINI("jh_chatData", "")
        ' CompareMethod.Text makes placeholder matching case-insensitive, and both %SayTmp% and
        ' %sy% take the message text.
        postdata = Replace(postdata, "%SayTmp%", SayTmp, 1, -1, CompareMethod.Text)
        postdata = Replace(postdata, "%sy%", SayTmp, 1, -1, CompareMethod.Text)
        postdata = Replace(postdata, "%addsays%", addsays, 1, -1, CompareMethod.Text)
        postdata = Replace(postdata, "%toWho%", toWho, 1, -1, CompareMethod.Text)
        postdata = Replace(postdata, "%SayColor%", SayColor, 1, -1, CompareMethod.Text)
        postdata = Replace(postdata, "%Addwordcolor%", Addwordcolor, 1, -1, CompareMethod.Text)
        postdata = Replace(postdata, "%towhoway%", CStr(towhoway), 1, -1, CompareMethod.Text)

        postdata = DataForMat(postdata)
        ' Blocks the calling thread in 50 ms steps until OL.say_timeout reaches 30. Resetting it
        ' to 0 after the post makes the next Talk wait again.
        While OL.say_timeout < 30
            System.Threading.Thread.Sleep(50)
        End While
        post_rtn = SockExe2(myUrl, myMethon, postdata, "http://%host%" & RefererUrl, "", 10)
        SyncLock OL.Say_timeoutLock
            OL.say_timeout = 0
        End SyncLock

        Html_gettime(post_rtn)
        TTnew_Pro(post_rtn)

        Talk = post_rtn
    End Function

    ''' <summary>
    ''' Always returns 0; its result goes into OL.time_Second instead. In "Expires: … 12:34:56 GMT"
    ''' the last colon precedes "56", so OL.time_Second becomes 56. If the two characters are not
    ''' numeric, OL.time_Second keeps its old value.
    ''' </summary>
    Function Html_gettime(ByVal htm As String) As Long
        Dim start, endpo As Long
        Dim getstr As String
        Dim startnew As Long
        Dim secs As String
        Html_gettime = 0

        start = InStr(htm, "Expires:", CompareMethod.Text)
        If start > 0 Then
            endpo = InStr(start, htm, "GMT", CompareMethod.Text)
            If endpo > 0 Then
                getstr = Mid(htm, start, endpo - start + 3)
                startnew = InStrRev(getstr, ":", -1, CompareMethod.Text)
                If startnew > 0 Then

                    secs = Mid(getstr, startnew + 1, 2)
                    Try
                        OL.time_Second = CLng(Trim(secs))
                    Catch ex As Exception

                    End Try
                End If
            End If
        End If
    End Function

    ''' <summary>
    ''' Unticks both auto-send boxes; TTnew_Pro reaches this through Invoke.
    ''' </summary>
    Sub StopAutoSay22()
        CheckBox3.Checked = False
        CheckBoxBGsend.Checked = False
    End Sub


    Private Sub LG_baohu_func(ByVal lg As String)
        Dim lgp As String
        Dim post_rtn As String
        lgp = Trim(lg)

        ' Posts the chosen value as bhfs with the submit caption, then shows any alert in the
        ' reply.
        lgp = "bhfs=" & URLEncode(lgp) & "&Submit=" & URLEncode("提交")
        post_rtn = SockExe2("/chat/lg.asp", "POST", lgp, "http://%host%/chat/lg.asp", "</html>##</script>##", 5)

        Show_alertMess(post_rtn)
    End Sub
    '处理返回页面
    Sub TTnew_Pro(ByVal htmlstr As String)

        Dim wlog As WriteLogCls

        wlog = New WriteLogCls
        wlog.WriteDebugInfo(htmlstr)
        ' Any reply containing an alert is shown and then ends processing, so chat records in that
        ' same reply are not parsed.
        If InStr(htmlstr, "alert('", CompareMethod.Text) > 0 Then
            Show_alertMess(htmlstr)
            If OL.autosay_Sw Then
                ' While auto-say runs, either "target not in room" or "target does not exist" ends
                ' it.
                If InStr(htmlstr, "不在聊天室中，不能对其发言", CompareMethod.Text) > 0 Or InStr(htmlstr, "你所操作的人在江湖上不存在", CompareMethod.Text) > 0 Then
                    addmsg("自动运行结束，2秒后关闭")

                    ' Goes through Invoke because TTnew_Pro can be called from the GetTTnew worker
                    ' thread.
                    Me.Invoke(New StopAutoSay(AddressOf StopAutoSay22))
                End If
            End If

            Exit Sub
        End If
        Dim recordStart As Long
        Dim recordEnd As Long
        recordStart = 0
        recordEnd = 0
        recordStart = InStr(htmlstr, "parent.sh(", CompareMethod.Text)

        Dim getsay As String
        While recordStart > 0

            recordStart += Len("parent.sh(")
            recordEnd = InStr(recordStart, htmlstr, ");</script>", CompareMethod.Text)
            If recordEnd > 0 Then
                ' Starting one past the marker skips the opening quote, so
                ' parent.sh("a","b",…,h);</script> yields a","b",…,h, the form Addchatsay splits.
                getsay = Mid(htmlstr, recordStart + 1, recordEnd - recordStart - 1)
                Addchatsay(getsay)
            Else
                Exit While
            End If
            ' The search resumes from the end of the previous record, so each record is handed to
            ' Addchatsay once, in page order.
            recordStart = InStr(recordEnd, htmlstr, "parent.sh(", CompareMethod.Text)

        End While

    End Sub

    Public Function JSremoveUnicode(ByVal msg As String) As String
        ' Undoes the page's JavaScript escapes for quotes and "script", and turns the doubled
        ' backslash before n or r into a single one.
        msg = Replace(Replace(Replace(msg, "\'", "'"), "\script", "script"), "\""", """")
        msg = Replace(Replace(msg, "\\n", "\n"), "\\r", "\r")
        Return msg
    End Function
    ''' <summary>
    ''' Sets the inner HTML of the element with id "zt" in frame 3. Any COM error along the way is
    ''' swallowed.
    ''' </summary>
    Sub Addtotitle(ByVal title As String)

        Try
            Dim doc As mshtml.IHTMLDocument2
            Dim frameDoc As mshtml.IHTMLDocument2
            Dim topFrames As mshtml.FramesCollection
            Dim frames As Object
            doc = webbe.Document
            topFrames = doc.frames
            frames = topFrames.Document.frames

            If frames.length < 3 Then
                Exit Sub
            End If

            frameDoc = frames(3).Document
            Dim elements As mshtml.IHTMLElementCollection
            elements = frameDoc.all

            For Each obj As mshtml.IHTMLElement In elements

                If obj.id = "zt" Then
                    obj.innerHTML = title
                End If

            Next
        Catch ex As Exception
        End Try
    End Sub
    Sub WritetoMsg0OK(ByVal msg As String)
        Try
            Dim doc As mshtml.IHTMLDocument2
            Dim frameDoc As mshtml.IHTMLDocument2
            Dim topFrames As mshtml.FramesCollection
            Dim frames As Object

            doc = webbe.Document
            topFrames = doc.frames
            frames = topFrames.Document.frames

            If frames.length < 3 Then
                Exit Sub
            End If
            ' Writes into frame 1 of the nested frameset, whereas WritetoMsg1OK uses frame 3.
            frameDoc = frames(1).Document
            HTM_HANG += 1
            ' Waits up to about 5 seconds (250 × 20 ms) for the frame's marker, then writes anyway.
            Dim w As Long = 0
            While Not InStr(frameDoc.body.outerHTML, "【浏览器刷新】</FONT>", CompareMethod.Text) > 0 And w < 250
                w += 1
                System.Threading.Thread.Sleep(20)
                ' DoEvents keeps the window's messages pumping while this UI-thread wait sleeps.
                Application.DoEvents()
            End While

            frameDoc.writeln(msg)
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Reached from Addchatsay through Invoke. After a 100 ms pause it loops until frame 3's body
    ''' is no longer empty, then appends the line.
    ''' </summary>
    Sub WritetoMsg1OK(ByVal msg As String)

        Try
            Dim doc As mshtml.IHTMLDocument2
            Dim frameDoc As mshtml.IHTMLDocument2
            Dim topFrames As mshtml.FramesCollection
            Dim frames As Object
            Dim ifra As Long

            doc = webbe.Document
            topFrames = doc.frames
            frames = topFrames.Document.frames

            If frames.length < 3 Then
                Exit Sub
            End If
            ifra = 3
            HTM_HANG += 1
            ' Keeps the counter within 1 to 100.
            If HTM_HANG > 100 Then HTM_HANG = 1
            frameDoc = frames(ifra).Document
            System.Threading.Thread.Sleep(100)
            While InStr(frameDoc.body.outerHTML, "<BODY></BODY>", CompareMethod.Text) <> 0
                System.Threading.Thread.Sleep(20)
                Application.DoEvents()
            End While

            frameDoc.writeln(msg)
        Catch ex As Exception
        End Try
    End Sub
    Sub set_towhoOK(ByVal towho As String)
        ' With an empty message SayASP only sets the target field and submits nothing.
        SayASP(towho, "")


    End Sub

End Class
