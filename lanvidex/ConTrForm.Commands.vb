' Sends command text from combo boxes, button Tags or rich-text batches to two groups of account
' names, listed in ListBox2 and ListBox5. Each name goes to SetWork, which finds the matching
' UserFrm in DispFrmWh.UserList and calls its BackWork. The ListBox2 group uses TextBox1,
' CheckBox21, RichTextBox2 and ToolStripStatusLabel3; the ListBox5 group uses TextBox2,
' CheckBox22, RichTextBox1 and ToolStripStatusLabel1. Every sent command is followed by a "/休息$
' 2000" line. Status labels are cleared by Timer1, and combo text and saved commands persist
' through ini_r_w.
Imports System
Imports System.Drawing
Imports System.Windows.Forms
Imports System.Threading
Imports System.Management
Imports Microsoft.Win32
Imports System.Security.Cryptography
Imports Org.BouncyCastle.Crypto.Engines
Imports Org.BouncyCastle.Crypto
Imports Org.BouncyCastle.Crypto.Paddings
Imports Org.BouncyCastle.Crypto.Parameters
Imports Microsoft.JScript
Partial Public Class ConTrForm
    Inherits System.Windows.Forms.Form

#Region "按钮定制"
    ''' <summary>
    ''' Toggles the ListBox5 group. Checking sends each non-blank account a script of three "/休息$
    ''' 2000" lines with timeout 5, and unchecking sends an empty script with the same timeout. Each
    ''' name is passed to SetWork on its own, so a name with no matching window is skipped without
    ''' notice.
    ''' </summary>
    Private Sub CheckBox23_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox23.CheckedChanged
        Dim www As String      '控制中心
        Dim i As Integer       '控制中心

        ' The Try wraps the whole loop, so an exception on one entry abandons the remaining
        ' entries with no message shown.
        Try
            www = ""
            If CheckBox23.Checked Then

                ' An empty list ends the handler before any SetWork call; a whitespace-only entry
                ' trims to "" and is skipped by the check below.
                If ListBox5.Items.Count <= 0 Then Exit Sub
                For i = 0 To ListBox5.Items.Count - 1
                    www = Trim(ListBox5.Items(i))
                    If www <> "" Then
                        ' Each of the three rest lines ends in vbCrLf, so this script ends with a
                        ' line break, unlike the single-command sends further down.
                        SetWork(www, "/休息$ 2000" & vbCrLf & "/休息$ 2000" & vbCrLf & "/休息$ 2000" & vbCrLf, 5)
                    End If
                Next

            Else
                If ListBox5.Items.Count <= 0 Then Exit Sub
                For i = 0 To ListBox5.Items.Count - 1
                    www = Trim(ListBox5.Items(i))
                    If www <> "" Then
                        ' An empty work string with the same timeout 5; what BackWork does with it
                        ' is decided inside UserFrm.
                        SetWork(www, "", 5)
                    End If
                Next
            End If
        Catch ex As Exception

        End Try


    End Sub

    '功能：发送动作
    '参1=发送账号
    '参2=发送内容
    '参3=超时时间
    Function SetWork(ByVal myname As String, ByVal wkstr As String, ByVal timeout As Long) As Boolean
        ' Linear search with an exact = match on OL.name, where the first match wins. If UserList
        ' holds windows named "a", "b", "a" and myname is "a", only the first window is updated.
        For Each win As UserFrm In DispFrmWh.UserList
            If win.OL.name = myname Then
                ' The timeout is set before BackWork is called, so the window already holds the
                ' new value when it receives the work. Callers in this file pass 5 from the
                ' toggles and 0 from command sends.
                win.OL.timeout = timeout
                win.BackWork(wkstr)
                Return True
            End If
        Next
        ' Returns False when no window carries the name; every caller in this file ignores the
        ' return value.
        Return False
    End Function
    ''' <summary>
    ''' Same toggle as CheckBox23, but for the ListBox2 group.
    ''' </summary>
    Private Sub CheckBox24_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox24.CheckedChanged
        Dim www As String      '控制中心
        Dim i As Integer       '控制中心
        Try
            www = ""
            If CheckBox24.Checked Then

                If ListBox2.Items.Count <= 0 Then Exit Sub
                For i = 0 To ListBox2.Items.Count - 1
                    www = Trim(ListBox2.Items(i))
                    If www <> "" Then
                        SetWork(www, "/休息$ 2000" & vbCrLf & "/休息$ 2000" & vbCrLf & "/休息$ 2000" & vbCrLf, 5)
                    End If
                Next

            Else
                If ListBox2.Items.Count <= 0 Then Exit Sub
                For i = 0 To ListBox2.Items.Count - 1
                    www = Trim(ListBox2.Items(i))
                    If www <> "" Then
                        SetWork(www, "", 5)
                    End If
                Next
            End If
        Catch ex As Exception

        End Try

    End Sub

    '动作处理命令
    Sub DanFa_PK1(ByVal comm As ComboBox)
        ' Sends the combo text to the ListBox2 group, or queues it in RichTextBox2 when CheckBox21
        ' is checked. DanFa_PK11 is the same routine with a Button Tag as the source.
        Dim www As String      '控制中心
        Dim a As String        '控制中心
        Dim i As Integer       '控制中心

        Try
            www = ""
            ' Blank text exits at once. Exit Sub leaves before the final comm.Focus, so focus is
            ' not returned in this case.
            a = Trim(comm.Text)
            If a = "" Then Exit Sub

            ' The InStr below wraps the command word from Getcmdforstr in commas so it only
            ' matches a whole list item. For example, "攻击" becomes ",攻击," and is found, while "攻"
            ' becomes ",攻," and is not; an empty result gives ",," and is also not found.
            www = Getcmdforstr(a)
            If InStr(",用卡,配药,投掷,魔法,法器,攻击,下毒,", "," & www & ",") > 0 Then
                ' Suppose Getcmdforstr returns a listed word for text T and TextBox1 holds "bob".
                ' The command then becomes "/say$ bob&T", with a single & separating the prefix
                ' from the original text.
                a = "/say$ " & Trim(TextBox1.Text) & "&" & a
            End If

            ' Shows the final command in the status bar. Enabling Timer1 lets its next Tick blank
            ' this label along with the other three.
            ToolStripStatusLabel3.Text = a
            Timer1.Enabled = True

            ' With CheckBox21 checked, the command is only appended as a new line of RichTextBox2,
            ' to be sent later as a batch by Button40; no account receives it now.
            If CheckBox21.Checked Then
                RichTextBox2.Text = RichTextBox2.Text & a & vbCrLf
                Exit Sub
            End If

            If ListBox2.Items.Count <= 0 Then Exit Sub

            For i = 0 To ListBox2.Items.Count - 1
                www = Trim(ListBox2.Items(i))
                If www <> "" Then
                    ' Each account gets the command, a CRLF and one "/休息$ 2000" line with timeout
                    ' 0; no line break follows the rest line.
                    SetWork(www, a & vbCrLf & "/休息$ 2000", 0)
                End If
            Next


        Catch ex As Exception

        End Try


        ' Reached after a full run or a swallowed exception, but not after any of the early Exit
        ' Sub returns.
        comm.Focus()
    End Sub
    ''' <summary>
    ''' Mirror of DanFa_PK1 for the ListBox5 group: TextBox2 supplies the /say$ name,
    ''' ToolStripStatusLabel1 shows the command, and CheckBox22 diverts it into RichTextBox1 for
    ''' Button39.
    ''' </summary>
    Sub DanFa_PK2(ByVal comm As ComboBox)

        Dim www As String      '控制中心
        Dim a As String        '控制中心
        Dim i As Integer       '控制中心

        Try
            www = ""
            a = Trim(comm.Text)
            If a = "" Then Exit Sub

            www = Getcmdforstr(a)
            If InStr(",用卡,配药,投掷,魔法,法器,攻击,下毒,", "," & www & ",") > 0 Then
                a = "/say$ " & Trim(TextBox2.Text) & "&" & a
            End If

            ToolStripStatusLabel1.Text = a
            Timer1.Enabled = True

            If CheckBox22.Checked Then
                RichTextBox1.Text = RichTextBox1.Text & a & vbCrLf
                Exit Sub
            End If

            If ListBox5.Items.Count <= 0 Then Exit Sub

            For i = 0 To ListBox5.Items.Count - 1
                www = Trim(ListBox5.Items(i))
                If www <> "" Then
                    SetWork(www, a & vbCrLf & "/休息$ 2000", 0)
                End If
            Next


        Catch ex As Exception

        End Try


        comm.Focus()
    End Sub

    ''' <summary>
    ''' Buttons 1 to 8 send ComboBox1 to ComboBox8 to the ListBox2 group through DanFa_PK1.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        DanFa_PK1(ComboBox1)
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        DanFa_PK1(ComboBox2)
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        DanFa_PK1(ComboBox3)
    End Sub

    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        DanFa_PK1(ComboBox4)
    End Sub

    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        DanFa_PK1(ComboBox5)
    End Sub

    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click
        DanFa_PK1(ComboBox6)
    End Sub

    Private Sub Button7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button7.Click
        DanFa_PK1(ComboBox7)
    End Sub

    Private Sub Button8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button8.Click
        DanFa_PK1(ComboBox8)
    End Sub

    ''' <summary>
    ''' Buttons 11 to 18 send ComboBox11 to ComboBox18 to the ListBox5 group through DanFa_PK2.
    ''' </summary>
    Private Sub Button11_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button11.Click
        DanFa_PK2(ComboBox11)
    End Sub

    Private Sub Button12_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button12.Click
        DanFa_PK2(ComboBox12)
    End Sub

    Private Sub Button13_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button13.Click
        DanFa_PK2(ComboBox13)
    End Sub

    Private Sub Button14_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button14.Click
        DanFa_PK2(ComboBox14)
    End Sub

    Private Sub Button15_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button15.Click
        DanFa_PK2(ComboBox15)
    End Sub

    Private Sub Button16_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button16.Click
        DanFa_PK2(ComboBox16)
    End Sub

    Private Sub Button17_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button17.Click
        DanFa_PK2(ComboBox17)
    End Sub

    Private Sub Button18_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button18.Click
        DanFa_PK2(ComboBox18)
    End Sub

    Private Sub Panel2_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel2.Paint

    End Sub

    ''' <summary>
    ''' Takes the selected account out of the ListBox5 group and adds it to both ListBox1 and
    ''' ListBox6. Those two lists are not checked for an existing copy of the name.
    ''' </summary>
    Private Sub Button21_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button21.Click
        Dim www As String      '控制中心

        Try
            If ListBox5.Items.Count <= 0 Then Exit Sub
            ' With nothing selected, SelectedIndex is -1 and Items(-1) throws. The empty Catch
            ' absorbs this, so the click does nothing.
            www = Trim(ListBox5.Items(ListBox5.SelectedIndex))
            If www <> "" Then
                ListBox5.Items.RemoveAt(ListBox5.SelectedIndex)
                ListBox1.Items.Add(www)
                ListBox6.Items.Add(www)
                If ListBox5.Items.Count > 0 Then
                    ' Reselects the first remaining entry so repeated clicks keep moving accounts.
                    ' Once the list is empty, the next click stops at the count check above.
                    ListBox5.SelectedIndex = 0
                End If

                ' Label7 shows how many controlled accounts remain in ListBox5.
                Label7.Text = "受控制账号：" & ListBox5.Items.Count
            End If
        Catch ex As Exception

        End Try
    End Sub

    Private Sub TextBox2_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox2.TextChanged

    End Sub

    '保存按钮设置
    Sub save_pk_text(ByVal key As String, ByVal comm As ComboBox)
        ' Stores the combo text under "control_pk_" plus key by calling ini_r_w with a final
        ' argument of 1. That is the counterpart of the call with 0 that load_pk_text uses to
        ' read.
        Dim tstr As String

        tstr = Trim(comm.Text)


        ' Blank text is not written, so clearing a combo box leaves the previously stored value in
        ' place.
        If tstr = "" Then
        Else
            ini_r_w("", "control_pk_" & key, PBModule1.OPT_TYPE_NUM.system, tstr, 1)
        End If

    End Sub
    ''' <summary>
    ''' Reads "control_pk_" plus key back with mode 0. The combo text is overwritten only when the
    ''' stored value is non-blank, so a missing key leaves the current text untouched.
    ''' </summary>
    Sub load_pk_text(ByVal key As String, ByVal comm As ComboBox)
        Dim tstr As String

        tstr = Trim(ini_r_w("", "control_pk_" & key, PBModule1.OPT_TYPE_NUM.system, "", 0))

        If tstr <> "" Then
            comm.Text = tstr
        End If

    End Sub

    '每个下拉列表添加调用事件
    Private Sub ComboBox2_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox2.SelectedIndexChanged
        ' Each of these handlers stores its combo under "com" plus the control's number whenever
        ' its selected index changes, so ComboBox12 is kept as "control_pk_com12".
        save_pk_text("com2", ComboBox2)
    End Sub
    Private Sub ComboBox3_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox3.SelectedIndexChanged
        save_pk_text("com3", ComboBox3)
    End Sub
    Private Sub ComboBox4_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox4.SelectedIndexChanged
        save_pk_text("com4", ComboBox4)
    End Sub
    Private Sub ComboBox5_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox5.SelectedIndexChanged
        save_pk_text("com5", ComboBox5)
    End Sub
    Private Sub ComboBox6_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox6.SelectedIndexChanged
        save_pk_text("com6", ComboBox6)
    End Sub
    Private Sub ComboBox7_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox7.SelectedIndexChanged
        save_pk_text("com7", ComboBox7)
    End Sub
    Private Sub ComboBox8_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox8.SelectedIndexChanged
        save_pk_text("com8", ComboBox8)
    End Sub
    Private Sub ComboBox11_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox11.SelectedIndexChanged
        save_pk_text("com11", ComboBox11)
    End Sub
    Private Sub ComboBox12_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox12.SelectedIndexChanged
        save_pk_text("com12", ComboBox12)
    End Sub
    Private Sub ComboBox13_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox13.SelectedIndexChanged
        save_pk_text("com13", ComboBox13)
    End Sub
    Private Sub ComboBox14_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox14.SelectedIndexChanged
        save_pk_text("com14", ComboBox14)
    End Sub
    Private Sub ComboBox15_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox15.SelectedIndexChanged
        save_pk_text("com15", ComboBox15)
    End Sub
    Private Sub ComboBox16_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox16.SelectedIndexChanged
        save_pk_text("com16", ComboBox16)
    End Sub
    Private Sub ComboBox17_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox17.SelectedIndexChanged
        save_pk_text("com17", ComboBox17)
    End Sub
    Private Sub ComboBox18_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox18.SelectedIndexChanged
        save_pk_text("com18", ComboBox18)
    End Sub

    ''' <summary>
    ''' Copies the clicked saved command into TextBox5. When the selection is cleared, index -1
    ''' makes the lookup throw, and the box is emptied instead.
    ''' </summary>
    Private Sub ListBox7_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListBox7.SelectedIndexChanged
        Try
            TextBox5.Text = ListBox7.Items(ListBox7.SelectedIndex)
        Catch ex As Exception
            TextBox5.Text = ""
        End Try
    End Sub

    ''' <summary>
    ''' Pressing Enter in TextBox5 adds its trimmed text as a saved command, unless an identical
    ''' trimmed entry already exists in ListBox7 or the text is blank.
    ''' </summary>
    Private Sub TextBox5_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox5.KeyDown
        If e.KeyCode = Keys.Enter Then
            Dim tstr As String
            Dim i As Long
            Dim savedCommands As String

            tstr = Trim(TextBox5.Text)

            ' The stored list is one string with entries separated by "&&". It is read before the
            ' duplicate check, so a duplicate still costs one read.
            savedCommands = ini_r_w("", "control_comm", PBModule1.OPT_TYPE_NUM.system, "", 0)

            If tstr <> "" Then

                If ListBox7.Items.Count > 0 Then
                    '判重
                    For i = 0 To ListBox7.Items.Count - 1
                        ' The comparison is exact after trimming both sides, so entries that
                        ' differ only by inner spaces count as different commands.
                        If tstr = Trim(ListBox7.Items(CInt(i))) Then
                            Exit Sub
                        End If
                    Next
                End If


                ' New entries are prepended: stored "b&&" plus new "a" gives "a&&b&&". ListBox7
                ' gets the entry at the bottom, so the stored string runs newest-first while the
                ' list runs oldest-first.
                savedCommands = tstr & "&&" & savedCommands

                ListBox7.Items.Add(tstr)

                ' Writes the whole updated string back with mode 1, replacing the previous value.
                ini_r_w("", "control_comm", PBModule1.OPT_TYPE_NUM.system, savedCommands, 1)
            End If
        End If
    End Sub

#End Region

    ''' <summary>
    ''' Same flow as DanFa_PK1, but the command comes from the Button's Tag. A Tag of Nothing makes
    ''' ToString throw, which is swallowed, and the button then regains focus.
    ''' </summary>
    Sub DanFa_PK11(ByVal comm As Button)
        Dim www As String      '控制中心
        Dim a As String        '控制中心
        Dim i As Integer       '控制中心

        Try
            www = ""
            a = Trim(comm.Tag.ToString)
            If a = "" Then Exit Sub

            www = Getcmdforstr(a)
            If InStr(",用卡,配药,投掷,魔法,法器,攻击,下毒,", "," & www & ",") > 0 Then
                a = "/say$ " & Trim(TextBox1.Text) & "&" & a
            End If

            ToolStripStatusLabel3.Text = a
            Timer1.Enabled = True

            If CheckBox21.Checked Then
                RichTextBox2.Text = RichTextBox2.Text & a & vbCrLf
                Exit Sub
            End If

            If ListBox2.Items.Count <= 0 Then Exit Sub

            For i = 0 To ListBox2.Items.Count - 1
                www = Trim(ListBox2.Items(i))
                If www <> "" Then
                    SetWork(www, a & vbCrLf & "/休息$ 2000", 0)
                End If
            Next


        Catch ex As Exception

        End Try


        comm.Focus()
    End Sub
    ''' <summary>
    ''' Mirror of DanFa_PK11 for the ListBox5 group, using TextBox2, ToolStripStatusLabel1, and
    ''' CheckBox22 with RichTextBox1.
    ''' </summary>
    Sub DanFa_PK12(ByVal comm As Button)

        Dim www As String      '控制中心
        Dim a As String        '控制中心
        Dim i As Integer       '控制中心

        Try
            www = ""
            a = Trim(comm.Tag.ToString)
            If a = "" Then Exit Sub

            www = Getcmdforstr(a)
            If InStr(",用卡,配药,投掷,魔法,法器,攻击,下毒,", "," & www & ",") > 0 Then
                a = "/say$ " & Trim(TextBox2.Text) & "&" & a
            End If

            ToolStripStatusLabel1.Text = a
            Timer1.Enabled = True


            If CheckBox22.Checked Then
                RichTextBox1.Text = RichTextBox1.Text & a & vbCrLf
                Exit Sub
            End If

            If ListBox5.Items.Count <= 0 Then Exit Sub

            For i = 0 To ListBox5.Items.Count - 1
                www = Trim(ListBox5.Items(i))
                If www <> "" Then
                    SetWork(www, a & vbCrLf & "/休息$ 2000", 0)
                End If
            Next


        Catch ex As Exception

        End Try


        comm.Focus()
    End Sub


    ''' <summary>
    ''' Buttons 9, 10, 19, 20, 23, 24, 25, 26, 35, 36 and 41 send their Tag to the ListBox5 group
    ''' through DanFa_PK12.
    ''' </summary>
    Private Sub Button9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button9.Click
        DanFa_PK12(Button9)
    End Sub

    Private Sub Button10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button10.Click
        DanFa_PK12(Button10)
    End Sub

    Private Sub Button19_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button19.Click
        DanFa_PK12(Button19)
    End Sub

    Private Sub Button20_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button20.Click
        DanFa_PK12(Button20)
    End Sub

    Private Sub Button23_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button23.Click
        DanFa_PK12(Button23)
    End Sub

    Private Sub Button26_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button26.Click
        DanFa_PK12(Button26)
    End Sub

    Private Sub Button25_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button25.Click
        DanFa_PK12(Button25)
    End Sub

    Private Sub Button36_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button36.Click
        DanFa_PK12(Button36)
    End Sub

    Private Sub Button24_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button24.Click
        DanFa_PK12(Button24)
    End Sub

    Private Sub Button35_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button35.Click
        DanFa_PK12(Button35)
    End Sub

    ''' <summary>
    ''' Buttons 27 to 34, 37, 38 and 42 send their Tag to the ListBox2 group through DanFa_PK11.
    ''' </summary>
    Private Sub Button38_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button38.Click
        DanFa_PK11(Button38)
    End Sub

    Private Sub Button37_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button37.Click
        DanFa_PK11(Button37)
    End Sub

    Private Sub Button34_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button34.Click
        DanFa_PK11(Button34)
    End Sub

    Private Sub Button33_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button33.Click
        DanFa_PK11(Button33)
    End Sub

    Private Sub Button32_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button32.Click
        DanFa_PK11(Button32)
    End Sub

    Private Sub Button31_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button31.Click
        DanFa_PK11(Button31)
    End Sub

    Private Sub Button30_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button30.Click
        DanFa_PK11(Button30)
    End Sub


    Private Sub Button27_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button27.Click
        DanFa_PK11(Button27)
    End Sub

    Private Sub Button29_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button29.Click
        DanFa_PK11(Button29)
    End Sub

    Private Sub Button28_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button28.Click
        DanFa_PK11(Button28)
    End Sub

    '显示文字
    Private Sub Show_mess(ByVal comm As Button)
        ' On hover, a button of the ListBox5 group previews its Tag in ToolStripStatusLabel2. A
        ' Tag of Nothing throws before the label changes, and the exception is ignored.
        Try

            ToolStripStatusLabel2.Text = comm.Tag.ToString()
            Timer1.Enabled = True
        Catch ex As Exception
        End Try
    End Sub
    Private Sub Show_mess2(ByVal comm As Button)
        ' The same preview for buttons of the ListBox2 group, shown in ToolStripStatusLabel4.
        Try

            ToolStripStatusLabel4.Text = comm.Tag.ToString()
            Timer1.Enabled = True
        Catch ex As Exception
        End Try
    End Sub
    Private Sub Button9_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button9.MouseEnter
        Show_mess(Button9)
    End Sub

    ''' <summary>
    ''' One tick clears all four labels together, so a preview or a sent-command message vanishes on
    ''' the next tick no matter which handler set it. Nothing in this file disables Timer1, so it
    ''' keeps ticking after the first enable.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Try
            ToolStripStatusLabel1.Text = ""
            ToolStripStatusLabel2.Text = ""
            ToolStripStatusLabel3.Text = ""
            ToolStripStatusLabel4.Text = ""
        Catch ex As Exception

        End Try
    End Sub

    Private Sub Button10_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button10.MouseEnter
        Show_mess(Button10)
    End Sub

    Private Sub Button19_MouseEnter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button19.MouseEnter
        Show_mess(Button19)
    End Sub

    Private Sub Button20_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button20.MouseEnter
        Show_mess(Button20)
    End Sub

    Private Sub Button23_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button23.MouseEnter
        Show_mess(Button23)
    End Sub

    Private Sub Button26_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button26.MouseEnter
        Show_mess(Button26)
    End Sub

    Private Sub Button25_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button25.MouseEnter
        Show_mess(Button25)
    End Sub

    Private Sub Button36_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button36.MouseEnter
        Show_mess(Button36)
    End Sub

    Private Sub Button24_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button24.MouseEnter
        Show_mess(Button24)
    End Sub
    Private Sub Button35_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button35.MouseEnter
        Show_mess(Button35)
    End Sub

    Private Sub Button38_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button38.MouseEnter
        Show_mess2(Button38)
    End Sub

    Private Sub Button37_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button37.MouseEnter
        Show_mess2(Button37)
    End Sub

    Private Sub Button34_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button34.MouseEnter
        Show_mess2(Button34)
    End Sub

    Private Sub Button33_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button33.MouseEnter
        Show_mess2(Button33)
    End Sub

    Private Sub Button32_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button32.MouseEnter
        Show_mess2(Button32)
    End Sub

    Private Sub Button31_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button31.MouseEnter
        Show_mess2(Button31)
    End Sub

    Private Sub Button30_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button30.MouseEnter
        Show_mess2(Button30)
    End Sub

    Private Sub Button27_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button27.MouseEnter
        Show_mess2(Button27)
    End Sub

    Private Sub Button29_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button29.MouseEnter
        Show_mess2(Button29)
    End Sub

    Private Sub Button28_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button28.MouseEnter
        Show_mess2(Button28)
    End Sub

    Private Sub CheckBox22_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox22.CheckedChanged

    End Sub

    Private Sub CheckBox22_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles CheckBox22.MouseMove
        ' The tooltip is shown again on every mouse move over the box. It says that when checked,
        ' command buttons put the command into the text box instead of sending it to chat.
        ToolTip1.Show("勾选后，点击命令按钮将命令添加到文本框中，而不是发送到聊天", CheckBox22)

    End Sub

    Private Sub CheckBox21_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox21.CheckedChanged

    End Sub

    Private Sub CheckBox21_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles CheckBox21.MouseMove
        ToolTip1.Show("勾选后，点击命令按钮将命令添加到文本框中，而不是发送到聊天", CheckBox21)
    End Sub

    Private Sub Button41_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button41.Click
        DanFa_PK12(Button41)
    End Sub
    Private Sub Button42_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button42.Click
        DanFa_PK11(Button42)
    End Sub
    Private Sub Button41_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button41.MouseEnter
        Show_mess(Button41)
    End Sub

    Private Sub Button42_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button42.MouseEnter
        Show_mess2(Button42)
    End Sub

    ''' <summary>
    ''' Sends the whole RichTextBox1 batch, filled while CheckBox22 is checked, to every ListBox5
    ''' account as one multi-line work string.
    ''' </summary>
    Private Sub Button39_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button39.Click
        Dim account As String      '控制中心
        Dim a As String        '控制中心
        Dim i As Integer       '控制中心

        Try
            a = Trim(RichTextBox1.Text)
            If a = "" Then Exit Sub

            ' Line breaks are normalised through "&&": "a" LF "b" CRLF "c" becomes "a&&b&&c" and
            ' then CRLF-separated lines. CRLF must be replaced first, or the CR and LF passes
            ' would turn each CRLF into two breaks. Any literal "&&" typed in the box also becomes
            ' a line break, while the single & of /say$ lines is untouched.
            a = Replace(a, vbCrLf, "&&")
            a = Replace(a, vbCr, "&&")
            a = Replace(a, vbLf, "&&")
            a = Replace(a, "&&", vbCrLf)

            If ListBox5.Items.Count <= 0 Then Exit Sub

            For i = 0 To ListBox5.Items.Count - 1
                account = Trim(ListBox5.Items(i))
                If account <> "" Then
                    ' The batch bypasses Getcmdforstr and the /say$ wrapping; lines queued by
                    ' DanFa_PK2 or DanFa_PK12 already carry their prefix.
                    SetWork(account, a & vbCrLf & "/休息$ 2000", 0)
                End If
            Next

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Same batch send as Button39, taking RichTextBox2, filled while CheckBox21 is checked, to the
    ''' ListBox2 group.
    ''' </summary>
    Private Sub Button40_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button40.Click
        Dim account As String      '控制中心
        Dim a As String        '控制中心
        Dim i As Integer       '控制中心

        Try
            a = Trim(RichTextBox2.Text)
            If a = "" Then Exit Sub

            a = Replace(a, vbCrLf, "&&")
            a = Replace(a, vbCr, "&&")
            a = Replace(a, vbLf, "&&")
            a = Replace(a, "&&", vbCrLf)

            If ListBox2.Items.Count <= 0 Then Exit Sub

            For i = 0 To ListBox2.Items.Count - 1
                account = Trim(ListBox2.Items(i))
                If account <> "" Then
                    SetWork(account, a & vbCrLf & "/休息$ 2000", 0)
                End If
            Next

        Catch ex As Exception

        End Try
    End Sub

End Class
