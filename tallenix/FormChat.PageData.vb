Partial Public Class FormChat
    Inherits System.Windows.Forms.Form

    Public debugform As FormDebug

    Friend WithEvents ShowMessControl1 As tallenix.ShowMessControl

    ''' <summary>
    ''' Returns True only when the response contains "&lt;/HTML&gt;". On any other response nothing
    ''' in JHZT changes, so the previous values stay in place.
    ''' </summary>
    Public Function Get_zt() As Boolean
        Get_zt = False

        Dim html As String
        html = SockExe2("/chat/zhuangt.asp", "GET", "", "http://%host%/chat/jhchat.asp", "</BODY></HTML>##版权所有：##</html>##", 20)

        If InStr(html, "</HTML>") > 0 Then
            Get_zt = True
            ' Each value must sit within the given window of characters after its label, e.g. 500
            ' after ">体力<". If the page layout pushes it further away, the parse misses it.
            JHZT.Tl = Val(Separation2(Get_Str_html(html, ">体力<", "<TD align=middle width=100><FONT color=#ffcc00>", "</FONT>", 500)))
            JHZT.tl_max = Val(Separation2(Get_Str_html(html, ">体力<", "</FONT>/<FONT color=#ffcc00>", "</FONT></TD>", 500)))

            JHZT.Nl = Val(Separation2(Get_Str_html(html, ">内力<", "<TD align=middle width=117><FONT color=#ffcc00>", "</FONT>", 500)))
            JHZT.nl_max = Val(Separation2(Get_Str_html(html, ">内力<", "/<FONT color=#ffcc00>", "</FONT> </TD>", 500)))

            JHZT.yl = Val(Separation2(Get_Str_html(html, ">银两<", "<TD align=middle width=117 bgColor=#644e49><font color=#ffcc00>", "</font></TD>", 200)))
            JHZT.ck = Val(Separation2(Get_Str_html(html, ">存款<", "<TD align=middle width=141 bgColor=#644e49><font color=#ffcc00>", "</font></TD>", 500)))
            JHZT.jb = Val(Separation2(Get_Str_html(html, ">金币<", "<TD align=middle width=117 bgColor=#644e49><FONT color=#ffcc00>", "</font></TD>", 500)))

            JHZT.wg = Val(Separation2(Get_Str_html(html, ">武功<", "<TD align=middle width=100><FONT color=#ffcc00>", "</FONT>/<FONT color=#ffcc00>", 500)))
            JHZT.wg_max = Val(Separation2(Get_Str_html(html, ">武功<", "</FONT>/<FONT color=#ffcc00>", "</FONT>", 500)))

            JHZT.Job = Get_Str_html(html, ">职业<", "<TD align=middle width=141 bgColor=#644e49><font color=#ffcc00>", "</font></TD>", 300)
            JHZT.dd = Val(Get_Str_html(html, ">道德<", "<TD align=middle bgColor=#644e49><font color=#ffcc00>", "</font></TD>", 300))
            JHZT.ml = Val(Get_Str_html(html, ">魅力<", "<TD align=middle bgColor=#644e49><font color=#ffcc00>", "</font></TD>", 300))
            JHZT.mp = Get_Str_html(html, ">门派<", "<FONT color=#ffcc00>", "</FONT></TD>", 300)
            JHZT.srs = Val(Get_Str_html(html, ">杀人<", "<TD align=middle bgColor=#644e49><FONT color=#ffcc00>", "</FONT></TD>", 300))

            JHZT.baowu = Get_Str_html(html, ">宝物<", "<TD align=middle bgColor=#644e49><font color=#ffcc00>", "</font></TD>", 200)
            Dim t2 As String
            ' Attack and defence arrive as one "current/max" text. With "30/100", gj becomes 30
            ' and gj_max becomes 100.
            t2 = GetSUBBstring(html, "<FONT color=#ffcc00>状态攻击：", "</FONT></font>")
            If InStr(t2, "/", CompareMethod.Text) > 0 Then
                Dim ArrTemp() As String
                ArrTemp = Split(t2, "/")
                ' Exactly one "/" is required. Any other shape leaves gj and gj_max unchanged.
                If UBound(ArrTemp) = 1 Then
                    JHZT.gj = Val(ArrTemp(0))
                    JHZT.gj_max = Val(ArrTemp(1))

                End If
            End If
            t2 = GetSUBBstring(html, "<FONT color=#ffcc00>状态防御：", "</FONT></font>")
            If InStr(t2, "/", CompareMethod.Text) > 0 Then
                Dim ArrTemp() As String
                ArrTemp = Split(t2, "/")
                If UBound(ArrTemp) = 1 Then
                    JHZT.fy = Val(ArrTemp(0))
                    JHZT.fy_max = Val(ArrTemp(1))
                End If
            End If

        End If

    End Function

    ''' <summary>
    ''' Returns "" when either marker is missing. Matching ignores case, and the end marker is
    ''' searched only after the start marker.
    ''' </summary>
    Public Function GetSUBBstring(ByVal html As String, ByVal starts As String, ByVal ends As String) As String
        Dim str As String
        Dim startPos, endPos As Long
        str = ""
        startPos = 0
        endPos = 0
        GetSUBBstring = ""
        startPos = InStr(html, starts, CompareMethod.Text)
        If startPos > 0 Then
            startPos = startPos + Len(starts)
            endPos = InStr(startPos, html, ends, CompareMethod.Text)
            If endPos > 0 Then
                str = Mid(html, startPos, endPos - startPos)
            End If
        End If
        GetSUBBstring = str
    End Function

    ''' <summary>
    ''' Takes at most lens characters from the first match of finds, then looks for starts and ends
    ''' only inside that window. If ends is not found, the rest of the window is returned. Returns
    ''' "" when finds is absent.
    ''' </summary>
    Public Function Get_Str_html(ByVal html As String, ByVal finds As String, ByVal starts As String, ByVal ends As String, ByVal lens As Integer) As String
        Dim str As String
        Dim pos As Long
        pos = 0
        Get_Str_html = ""
        pos = InStr(html, finds, CompareMethod.Text)
        If pos <= 0 Then Exit Function
        If starts = "" Then starts = finds
        str = Mid(html, pos, lens)
        pos = InStr(str, starts, CompareMethod.Text)
        If pos > 1 Then str = Mid(str, pos + Len(starts), Len(str) - (pos + Len(starts)) + 1)
        pos = InStr(str, ends, CompareMethod.Text)
        If pos >= 1 Then str = Mid(str, 1, pos - 1)
        Get_Str_html = str
    End Function

    ''' <summary>
    ''' An empty stored value counts as missing and gives the default.
    ''' </summary>
    Public Function GetINI(ByVal key As String, ByVal defaul As String) As String
        GetINI = ini_r_w("", key)
        If GetINI = "" Then GetINI = defaul
    End Function

    ''' <summary>
    ''' A read that throws is treated like an empty value, so the caller gets the default.
    ''' </summary>
    Public Function GetValue(ByVal sname As String, ByVal defult As String) As String
        GetValue = ""
        Try
            GetValue = userdata.ReadData(sname)
        Catch ex As Exception
            GetValue = ""
        End Try
        If GetValue = "" Then GetValue = defult
    End Function

    Public Sub Show_alertMessOK2(ByVal msg As String)
        ShowMessControl1.ShowMess(msg)
    End Sub

    Public Sub Show_Mess(ByVal msg As String)
        ' BeginInvoke queues the call on the UI thread and returns without waiting.
        BeginInvoke(New Show_alertMessOK(AddressOf Show_alertMessOK2), New Object() {msg})
    End Sub

    Sub Show_alertMess(ByVal msg As String)
        Dim alertStart, scriptEnd As Long
        alertStart = InStr(msg, "alert('", CompareMethod.Text)
        If alertStart > 0 Then
            scriptEnd = InStr(alertStart, msg, "</script>", CompareMethod.Text)
            If scriptEnd > 0 Then
                Try
                    alertStart = alertStart + Len("alert('")
                    Dim str As String
                    ' The "- 3" drops the three characters before "</script>". For
                    ' "alert('hi');</script>", the text between the markers is "hi');" (5 chars),
                    ' and 5 - 3 leaves "hi".
                    str = "【消息】" & Mid(msg, alertStart, scriptEnd - alertStart - 3)
                    ' Invoke blocks until the UI thread has shown the message. Any exception,
                    ' including one from Mid, drops the message silently.
                    Invoke(New Show_alertMessOK(AddressOf Show_alertMessOK2), New Object() {str})
                Catch ex As Exception

                End Try
            End If
        End If

    End Sub
    Public Function ReadSource(ByVal ff As String) As String
        ReadSource = ""
        Try
            ff = Application.StartupPath & "\source\" & ff
            Dim Writelog As New WriteLogCls
            ReadSource = Writelog.ReadFile(ff)
        Catch ex As Exception

        End Try

    End Function
    Public Sub Debug_Write2(ByVal msg As String)
        ' The debug window is created on first use and reused after that.
        If IsNothing(debugform) Then debugform = New FormDebug
        debugform.Show()
        debugform.addmsg(msg & vbCrLf)

    End Sub
    Public Sub Debug(ByVal msg As String)
        ' Marshals to the UI thread, because the debug form must be touched there.
        Invoke(New Debug_Write(AddressOf Debug_Write2), New Object() {msg})
    End Sub

    Public Function ReplaceMyData(ByVal str As String) As String
        ' The whole template is lowercased before substitution, so placeholders match in any case.
        ' The values inserted afterwards keep their own case.
        str = Trim(LCase(str))
        str = Replace(str, "%name%", OL.name, 1, -1, CompareMethod.Text)
        str = Replace(str, "%pass%", userdata.ReadData("jh_pass"), 1, -1, CompareMethod.Text)
        str = Replace(str, "%pass2%", userdata.ReadData("jh_pass2"), 1, -1, CompareMethod.Text)
        str = Replace(str, "%sex%", userdata.ReadData("jh_sex"), 1, -1, CompareMethod.Text)
        str = Replace(str, "%room%", userdata.ReadData("jh_room"), 1, -1, CompareMethod.Text)
        str = Replace(str, "%mdtx%", userdata.ReadData("jh_mdtx"), 1, -1, CompareMethod.Text)
        str = Replace(str, "%id%", OL.id, 1, -1, CompareMethod.Text)
        ReplaceMyData = str
    End Function

    ''' <summary>
    ''' Expands "%rnd&lt;n&gt;%" into n random digits and "%chr&lt;n&gt;%" into n letters a–z, then
    ''' URL-encodes the values. An empty or non-positive n means 1. A non-numeric n makes CLng
    ''' throw.
    ''' </summary>
    Public Function DataForMat(ByVal str As String) As String
        str = ReplaceMyData(str)
        Dim str2 As String
        Dim tokenStart As Long
        tokenStart = 0
        str2 = str
        tokenStart = InStr(str, "%rnd")
        Do While tokenStart > 0
            Dim tokenEnd As Long
            ' Positions are searched in str2, a snapshot taken before any replacement. This keeps
            ' offsets valid while str changes length.
            tokenEnd = InStr(tokenStart + 1, str2, "%", CompareMethod.Text)
            If tokenEnd <= 0 Then Exit Do
            Dim findstr As String
            findstr = Mid(str2, tokenStart, tokenEnd - tokenStart + 1)
            Dim newstr As String
            newstr = Separation(findstr)
            If newstr = "" Then newstr = "1"
            Dim count As Long
            count = CLng(newstr)
            If count <= 0 Then count = 1
            newstr = ""
            For i As Long = 1 To count
                Randomize()
                newstr = newstr & Int(Rnd() * 10).ToString()
            Next
            ' Replace swaps every identical token at once, so repeated "%rnd3%" tokens all get the
            ' same digits.
            str = Replace(str, findstr, newstr, 1, -1, CompareMethod.Text)
            tokenStart = InStr(tokenEnd, str2, "%rnd", CompareMethod.Text)
        Loop

        str2 = str
        tokenStart = InStr(str, "%chr")
        Do While tokenStart > 0
            Dim tokenEnd As Long
            tokenEnd = InStr(tokenStart + 1, str2, "%", CompareMethod.Text)
            If tokenEnd <= 0 Then Exit Do
            Dim findstr2 As String
            findstr2 = Mid(str2, tokenStart, tokenEnd - tokenStart + 1)
            Dim newstr2 As String
            newstr2 = Separation(findstr2)
            If newstr2 = "" Then newstr2 = "1"
            Dim count2 As Long
            count2 = CLng(newstr2)
            If count2 <= 0 Then count2 = 1
            newstr2 = ""
            For j As Long = 1 To count2
                Randomize()
                ' 97 is the code of "a", so Rnd() * 26 + 97 gives "a" through "z".
                newstr2 = newstr2 & Chr(CInt(Int(Rnd() * 26 + 97)))
            Next
            str = Replace(str, findstr2, newstr2, 1, -1, CompareMethod.Text)
            tokenStart = InStr(tokenEnd, str2, "%chr", CompareMethod.Text)
        Loop

        DataForMat = UrlEncodeData(str)
    End Function

    ''' <summary>
    ''' Only values are encoded. Names are kept as they are, and pairs without "=" are dropped. An
    ''' empty string is returned unchanged.
    ''' </summary>
    Public Function UrlEncodeData(ByVal str As String) As String
        If str = "" Then Return str
        Dim ArrTemp() As String
        Dim ArrTemp2() As String
        ArrTemp = Split(str, "&")
        str = ""
        For i As Long = 0 To UBound(ArrTemp)
            ArrTemp2 = Split(ArrTemp(i), "=", 2)
            If UBound(ArrTemp2) > 0 Then
                If str = "" Then
                    str = ArrTemp2(0) & "=" & URLEncode(ArrTemp2(1))
                Else
                    str = str & "&" & ArrTemp2(0) & "=" & URLEncode(ArrTemp2(1))
                End If
            End If
        Next
        Return str
    End Function

    Private Sub CheckBox1_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckBox1.CheckedChanged
        OL.showimg = CheckBox1.Checked
    End Sub

    Private Sub ComboBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ComboBox1.KeyDown
        Dim towho, names As String
        ' Names are stored trimmed and lowercased, so lookups and duplicate checks ignore case.
        ' "大家" is never stored.
        towho = Trim(LCase(ComboBox1.Text))
        If towho = "大家" Or towho = "" Then Exit Sub

        Dim i As Short
        names = ""
        If e.KeyCode = Keys.Enter Then
            If towho <> "" Then
                Try
                    For i = 0 To ComboBox1.Items.Count - 1
                        ' A duplicate leaves both lists and the saved setting untouched.
                        If ComboBox1.Items(i) = towho Then Exit Sub
                    Next
                    ComboBox1.Items.Add(towho)
                    Me.UserScriptCtr1.ComboBoxTowho.Items.Add(towho)
                    names = ""
                    For i = 0 To ComboBox1.Items.Count - 1
                        Dim entry As String
                        entry = Trim(ComboBox1.Items.Item(i))
                        ' The saved list skips "大家" and duplicates, and it ends with a trailing
                        ' comma.
                        If entry <> "大家" And InStr("," & names & ",", "," & entry & ",") <= 0 Then
                            names = names & entry & ","
                        End If
                    Next
                    ini_r_w("", "jhchat_act_name_list", , names, 1)
                Catch ex As Exception

                End Try
            End If
        ElseIf e.KeyCode = Keys.Delete Then
            If towho <> "" Then
                Try
                    For i = 0 To ComboBox1.Items.Count - 1
                        If ComboBox1.Items(i) = towho Then
                            ComboBox1.Items.RemoveAt(i)
                            Try
                                Me.UserScriptCtr1.ComboBoxTowho.Items.Remove(towho)
                            Catch ex As Exception

                            End Try
                            Exit For
                        End If
                    Next
                    names = ""
                    For i = 0 To ComboBox1.Items.Count - 1
                        If ComboBox1.Items(i) <> "大家" Then
                            names = names & ComboBox1.Items(i) & ","
                        End If
                    Next
                    ini_r_w("", "jhchat_act_name_list", , names, 1)
                Catch ex As Exception

                End Try
            End If
        ElseIf e.KeyCode = Keys.Back Then
            ' Backspace clears the whole entry, not just one character.
            ComboBox1.Text = ""
        End If

    End Sub

    Private Sub ComboBox1_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ComboBox1.MouseDoubleClick
        ComboBox1.Text = "大家"
    End Sub


    Private Sub ComboBox3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ComboBox3.KeyDown
        Dim command, commands As String
        command = Trim(LCase(ComboBox3.Text))
        If command = "" Then Exit Sub

        Dim i As Short
        commands = ""
        If e.KeyCode = Keys.Enter Then
            ' "/ssss" is a command, not a list entry. It reveals ButtonGetHtml, starts the NPC
            ' control and is not saved.
            If command = "/ssss" Then
                Me.ButtonGetHtml.Visible = True
                Me.NpCcontrol1.StartHnpc()
                Exit Sub
            End If

            If command <> "" Then
                Try

                    For i = 0 To ComboBox3.Items.Count - 1
                        If ComboBox3.Items(i) = command Then Exit Sub
                    Next
                    ComboBox3.Items.Add(command)
                    commands = ""
                    For i = 0 To ComboBox3.Items.Count - 1
                        commands = commands & ComboBox3.Items(i) & ","
                    Next
                    ini_r_w("", "jhchat_act_cmd_list", , commands, 1)
                Catch ex As Exception

                End Try
            End If
        ElseIf e.KeyCode = Keys.Delete Then
            If command <> "" Then
                Try
                    For i = 0 To ComboBox3.Items.Count - 1
                        If ComboBox3.Items(i) = command Then
                            ComboBox3.Items.RemoveAt(i)
                            Exit For
                        End If
                    Next
                    commands = ""
                    For i = 0 To ComboBox3.Items.Count - 1
                        commands = commands & ComboBox3.Items(i) & ","
                    Next
                    ini_r_w("", "jhchat_act_cmd_list", , commands, 1)
                Catch ex As Exception

                End Try
            End If
        ElseIf e.KeyCode = Keys.Back Then

        End If

    End Sub


    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click

        Me.UserScriptCtr1.Visible = True

    End Sub

    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click

        If Not Me.NpCcontrol1.Visible Then
            Me.NpCcontrol1.Visible = True
            ' The setting key is per player name, with "1" as the default.
            Me.NpCcontrol1.TextBoxWg.Text = ini_r_w("", OL.name & "_npcmiss_wg", "1")
            Me.NpCcontrol1.liaotianF.SelectTab(1)
            Me.addmsg("点击【任务】关闭任务栏")
        Else
            Me.NpCcontrol1.Visible = False
        End If

    End Sub

    Private Sub Panel3_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Panel3.DoubleClick
        If Not Me.pkcontrol.Visible Then
            Me.pkcontrol.Visible = True
        Else
            Me.pkcontrol.Visible = False
        End If
        ' Relayout is needed because the visibility of pkcontrol changes the space available.
        Form_Resize()

    End Sub

    Private Sub webbe_BeforeNavigate2(ByVal sender As Object, ByVal e As AxSHDocVw.DWebBrowserEvents2_BeforeNavigate2Event) Handles webbe.BeforeNavigate2

        Dim url, noGetSetting As String
        url = e.uRL
        noGetSetting = Trim(LCase(ini_r_w("", "sjjh_nogetttnew")))

        ' ttnew.asp is blocked only when the setting is "true" and OL.GET_TT_SW is False.
        If noGetSetting = "true" Then
            If InStr(url, "ttnew.asp", CompareMethod.Text) > 0 And OL.GET_TT_SW = False Then
                e.cancel = True
            End If
        End If

        If InStr(url, "/chat/talk1.asp", CompareMethod.Text) > 0 Then
            ' The lock guards say_timeout because it is shared through OL.Say_timeoutLock.
            SyncLock OL.Say_timeoutLock
                OL.say_timeout = 0
            End SyncLock
        End If


        ' Unlike ttnew.asp, this is blocked whenever OL.GET_TT_SW is False, whatever the setting
        ' says.
        If InStr(url, "jhchata.asp?t=", CompareMethod.Text) > 0 And OL.GET_TT_SW = False Then
            e.cancel = True
        End If

    End Sub

    ''' <summary>
    ''' Always returns False. Fills every INPUT named "name" or "pass" in the current document.
    ''' </summary>
    Public Function Add_html_name() As Boolean
        Add_html_name = False
        Dim doc As mshtml.IHTMLDocument2
        doc = webbe.Document
        For Each input As mshtml.IHTMLInputElement In doc.all.tags("INPUT")
            If input.name = "name" Then input.value = OL.name
            If input.name = "pass" Then input.value = userdata.ReadData("jh_pass")
        Next
    End Function
End Class
