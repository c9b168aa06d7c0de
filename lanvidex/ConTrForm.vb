' Runs a control panel that takes account names from open user windows, moves them into two
' controlled-account lists, and fills many combo boxes with a shared set of slash commands. On
' load it collects names from open UserFrm windows whose title starts with a fixed prefix. It
' builds the command list from built-in entries plus a stored "control_comm" value, and restores
' two target lists and their text boxes through ini_r_w. The user edits each target list by typing
' in TextBox1 or TextBox2 and pressing Enter to add or Delete to remove, and every edit writes the
' whole list back. Combo box choices are kept per slot through load_pk_text and save_pk_text.
Partial Public Class ConTrForm
    Inherits System.Windows.Forms.Form

    Friend WithEvents ToolStripStatusLabel2 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStripStatusLabel3 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStripStatusLabel4 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents RichTextBox1 As System.Windows.Forms.RichTextBox
    Friend WithEvents RichTextBox2 As System.Windows.Forms.RichTextBox
    Friend WithEvents Button39 As System.Windows.Forms.Button
    Friend WithEvents Button40 As System.Windows.Forms.Button
    Friend WithEvents Button41 As System.Windows.Forms.Button
    Friend WithEvents Button42 As System.Windows.Forms.Button
    Public DispFrmWh As dispFrm

    Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox1.SelectedIndexChanged
        ' Stores ComboBox1's choice under the "com1" key so that load_pk_text can restore it on
        ' the next load; of the combo boxes, only ComboBox1 has such a handler here.
        save_pk_text("com1", ComboBox1)
    End Sub

    Private Sub SplitContainer2_Panel1_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles SplitContainer2.Panel1.Paint

    End Sub

    Private Sub ListBox3_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListBox3.SelectedIndexChanged
        Try
            ' Copying the selected target into TextBox1 lets Delete remove it; with no selection
            ' the indexer throws, and the empty Catch leaves the text unchanged.
            TextBox1.Text = ListBox3.Items(ListBox3.SelectedIndex)
        Catch ex As Exception

        End Try
    End Sub

    Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        Try
            If e.KeyCode = Keys.Enter Then
                Dim s As String = Trim(TextBox1.Text)
                ' Enter with a non-blank name adds it to ListBox3, but if an equal entry already
                ' exists the handler returns without saving anything.
                If s <> "" Then
                    Dim i As Integer
                    For i = 0 To ListBox3.Items.Count - 1
                        If ListBox3.Items(i) = s Then
                            Return
                        End If
                    Next
                    ListBox3.Items.Add(Trim(s))
                    Dim list As String = ""
                    For i = 0 To ListBox3.Items.Count - 1
                        ' Each item is written with "||" in front of it, so items A and B give
                        ' "||A||B"; the loader splits on "||" and skips the empty first piece.
                        list = list & "||" & Trim(ListBox3.Items(i))
                    Next
                    ' Called here with 1 to write, and with 0 in the Load handler, where its
                    ' return value is the stored text.
                    ini_r_w("", "control_towho_list1", OPT_TYPE_NUM.system, Trim(list), 1)
                    ' Remembers the last entered name so that Load can put it back in TextBox1.
                    ini_r_w("", "control_towho_text1", OPT_TYPE_NUM.system, Trim(s), 1)
                End If
            ElseIf e.KeyCode = Keys.Delete Then
                Dim s As String = Trim(TextBox1.Text)
                ' The box is cleared before the search, so even a name that is not in the list
                ' leaves it empty; only the first matching entry is removed.
                TextBox1.Text = ""
                If s <> "" Then
                    If ListBox3.Items.Count <= 0 Then
                        Exit Sub
                    End If
                    Dim i As Integer
                    For i = 0 To ListBox3.Items.Count - 1
                        If ListBox3.Items(i) = s Then
                            ListBox3.Items.RemoveAt(i)
                            Exit For
                        End If
                    Next
                    ' After the last item is removed the rebuilt string is empty, and that empty
                    ' value is stored.
                    Dim list As String = ""
                    For i = 0 To ListBox3.Items.Count - 1
                        list = list & "||" & Trim(ListBox3.Items(i))
                    Next
                    ini_r_w("", "control_towho_list1", OPT_TYPE_NUM.system, Trim(list), 1)
                    ini_r_w("", "control_towho_text1", OPT_TYPE_NUM.system, "", 1)
                End If
            End If


        Catch ex As Exception

        End Try
    End Sub

    Private Sub TextBox1_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged


    End Sub

    Private Sub SplitContainer1_Panel2_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles SplitContainer1.Panel2.Paint

    End Sub

    Private Sub Panel1_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel1.Paint

    End Sub

    Private Sub ConTrForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try

            Dim formIndex As Int16
            For formIndex = 0 To Application.OpenForms.Count - 1
                ' InStr returns 1 only when the title starts with the prefix; such a window is
                ' cast to UserFrm, and if the cast fails the Catch ends the scan, keeping the
                ' names found so far.
                If InStr(Application.OpenForms(formIndex).Text, "我爱江湖用户交互--") = 1 Then
                    Dim myfrm As UserFrm = Application.OpenForms(formIndex)
                    ' Each name goes into both ListBox1 and ListBox6, the source lists for
                    ' ListBox2 and ListBox5.
                    ListBox1.Items.Add(myfrm.OL.name)
                    ListBox6.Items.Add(myfrm.OL.name)
                End If
            Next
        Catch ex As Exception

        End Try

        If ListBox1.Items.Count > 0 Then
            ListBox1.SelectedIndex = 0
        End If

        If ListBox6.Items.Count > 0 Then
            ListBox6.SelectedIndex = 0
        End If

        ' Built-in commands are separated by "&&", each in "/command$ argument" form, some with a
        ' "|number" suffix; the trailing "&&" closes the last one.
        Dim s As String = "/投掷$ 吸血神镖|200&&/配药$ 吸血虫&&/配药$ 炸药&&/更换房间$ 我爱江湖网&&/更换房间$ 泡点专区&&/更换房间$ 遗忘山谷&&/使用$ 极品灵芝草|100&&/用卡$ 陷害卡&&/攻击$ 如果有来生&&/下线$&&/练功$ 轻功&&/练功$ 拼命&&/练功$ 闭关&&"
        ' Appending "&&" after the stored commands makes the last Split element empty, so the loop
        ' stops at UBound - 1 to skip it; "a&&b&&" splits into a, b and "", and the loop reads
        ' indices 0 and 1.
        s = s & ini_r_w("", "control_comm", OPT_TYPE_NUM.system, "", 0) & "&&"

        Dim d() As String = Split(s, "&&")
        Dim i As Integer
        For i = 0 To UBound(d) - 1
            If Trim(d(i)) <> "" Then
                ComboBox1.Items.Add(Trim(d(i)))
                ComboBox2.Items.Add(Trim(d(i)))
                ComboBox3.Items.Add(Trim(d(i)))
                ComboBox4.Items.Add(Trim(d(i)))
                ComboBox5.Items.Add(Trim(d(i)))
                ComboBox6.Items.Add(Trim(d(i)))
                ComboBox7.Items.Add(Trim(d(i)))
                ComboBox8.Items.Add(Trim(d(i)))
                ComboBox11.Items.Add(Trim(d(i)))
                ComboBox12.Items.Add(Trim(d(i)))
                ComboBox13.Items.Add(Trim(d(i)))
                ComboBox14.Items.Add(Trim(d(i)))
                ComboBox15.Items.Add(Trim(d(i)))
                ComboBox16.Items.Add(Trim(d(i)))
                ComboBox17.Items.Add(Trim(d(i)))
                ComboBox18.Items.Add(Trim(d(i)))
                ListBox7.Items.Add(Trim(d(i)))
            End If
        Next

        ' The built-in string always yields entries, so ListBox7 has at least one item here.
        ListBox7.SelectedIndex = 0

        s = ini_r_w("", "control_towho_list1", OPT_TYPE_NUM.system, "", 0)
        d = Split(s, "||")
        ' UBound > 0 needs at least one "||"; a single stored item "||A" splits into "" and "A"
        ' and is loaded, while a value with no separator gives UBound 0 and is ignored.
        If UBound(d) > 0 Then
            For i = 0 To UBound(d)
                If Trim(d(i)) <> "" Then
                    ListBox3.Items.Add(Trim(d(i)))
                End If
            Next
        End If

        s = ini_r_w("", "control_towho_text1", OPT_TYPE_NUM.system, "", 0)
        TextBox1.Text = Trim(s)

        ' The second target list and its text follow the same format and rules as the first, under
        ' the "list2" and "text2" keys.
        s = ini_r_w("", "control_towho_list2", OPT_TYPE_NUM.system, "", 0)
        d = Split(s, "||")
        If UBound(d) > 0 Then
            For i = 0 To UBound(d)
                If Trim(d(i)) <> "" Then
                    ListBox4.Items.Add(Trim(d(i)))
                End If
            Next
        End If

        s = ini_r_w("", "control_towho_text2", OPT_TYPE_NUM.system, "", 0)
        TextBox2.Text = Trim(s)


        ' Restores each combo box's saved choice; the keys run com1–com8 and com11–com18, matching
        ' the combo boxes filled above.
        load_pk_text("com" & "1", ComboBox1)
        load_pk_text("com" & "2", ComboBox2)
        load_pk_text("com" & "3", ComboBox3)
        load_pk_text("com" & "4", ComboBox4)
        load_pk_text("com" & "5", ComboBox5)
        load_pk_text("com" & "6", ComboBox6)
        load_pk_text("com" & "7", ComboBox7)
        load_pk_text("com" & "8", ComboBox8)

        load_pk_text("com" & "11", ComboBox11)
        load_pk_text("com" & "12", ComboBox12)
        load_pk_text("com" & "13", ComboBox13)
        load_pk_text("com" & "14", ComboBox14)
        load_pk_text("com" & "15", ComboBox15)
        load_pk_text("com" & "16", ComboBox16)
        load_pk_text("com" & "17", ComboBox17)
        load_pk_text("com" & "18", ComboBox18)

        ' Turning off word wrap keeps each long line on one visual row.
        RichTextBox1.WordWrap = False
        RichTextBox2.WordWrap = False

    End Sub

    ''' <summary>
    ''' Moves the selected ListBox1 name into ListBox2 and removes it from both ListBox1 and
    ''' ListBox6, so the name leaves both source lists; if ListBox2 already holds it, nothing
    ''' changes.
    ''' </summary>
    Private Sub Button_ADD_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_ADD.Click
        Try
            If ListBox1.Items.Count <= 0 Then
                Exit Sub
            End If
            ' With items but no selection, SelectedIndex is -1, the indexer throws, and the Catch
            ' ends the handler silently.
            Dim s As String = Trim(ListBox1.Items(ListBox1.SelectedIndex))
            If s <> "" Then
                If ListBox2.Items.Count > 0 Then
                    Dim i As Integer
                    For i = 0 To ListBox2.Items.Count - 1
                        If ListBox2.Items(i) = s Then
                            Exit Sub
                        End If
                    Next
                End If
                ListBox2.Items.Add(s)
                Label2.Text = "受控制账号：" & ListBox2.Items.Count

                Dim ii As Integer
                For ii = 0 To ListBox1.Items.Count - 1
                    If ListBox1.Items(ii) = s Then
                        ListBox1.Items.RemoveAt(ii)
                        Exit For
                    End If
                Next

                For ii = 0 To ListBox6.Items.Count - 1
                    If ListBox6.Items(ii) = s Then
                        ListBox6.Items.RemoveAt(ii)
                        Exit For
                    End If
                Next

                ' Reselecting the first entry keeps a valid selection for the next click, because
                ' the removed name may have been the selected one.
                If ListBox1.Items.Count > 0 Then
                    ListBox1.SelectedIndex = 0
                End If
                If ListBox6.Items.Count > 0 Then
                    ListBox6.SelectedIndex = 0
                End If

            End If

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Works like Button_ADD_Click, but takes the name from ListBox6, adds it to ListBox5 and shows
    ''' the count in Label7.
    ''' </summary>
    Private Sub Button22_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button22.Click
        Try
            If ListBox6.Items.Count <= 0 Then
                Exit Sub
            End If
            Dim s As String = Trim(ListBox6.Items(ListBox6.SelectedIndex))
            If s <> "" Then
                If ListBox5.Items.Count > 0 Then
                    Dim i As Integer
                    For i = 0 To ListBox5.Items.Count - 1
                        If ListBox5.Items(i) = s Then
                            Exit Sub
                        End If
                    Next
                End If
                ListBox5.Items.Add(s)
                Label7.Text = "受控制账号：" & ListBox5.Items.Count

                Dim ii As Integer
                For ii = 0 To ListBox1.Items.Count - 1
                    If ListBox1.Items(ii) = s Then
                        ListBox1.Items.RemoveAt(ii)
                        Exit For
                    End If
                Next

                For ii = 0 To ListBox6.Items.Count - 1
                    If ListBox6.Items(ii) = s Then
                        ListBox6.Items.RemoveAt(ii)
                        Exit For
                    End If
                Next

                If ListBox1.Items.Count > 0 Then
                    ListBox1.SelectedIndex = 0
                End If
                If ListBox6.Items.Count > 0 Then
                    ListBox6.SelectedIndex = 0
                End If

            End If

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Returns the text between the first "/" and the next "$" after it, compared as text; for
    ''' "/use$ x", p1 = 1 and p2 = 5, p1 becomes 2, and Mid(str, 2, 3) gives "use".
    ''' </summary>
    Function Getcmdforstr(ByVal str As String) As String
        Dim ret As String = ""
        Dim p1 As Int16 = InStr(str, "/")
        ' With no "/", InStr gives 0 and an empty string is returned.
        If p1 <= 0 Then Return ret
        Dim p2 As Int16 = InStr(p1, str, "$", 1)
        p1 = p1 + 1
        ' Covers a missing "$" (p2 = 0) and an empty name such as "/$", where p2 = 2 equals the
        ' shifted p1; both return an empty string.
        If p2 <= p1 Then Return ret
        ret = Mid(str, p1, p2 - p1)
        Return ret
    End Function

    ''' <summary>
    ''' Returns the selected ListBox2 name to both ListBox1 and ListBox6, undoing Button_ADD_Click.
    ''' </summary>
    Private Sub Button_REMOVE_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_REMOVE.Click
        Try
            If ListBox2.Items.Count <= 0 Then
                Exit Sub
            End If
            Dim s As String = Trim(ListBox2.Items(ListBox2.SelectedIndex))
            If s <> "" Then
                ' Removes the entry by its selected index before the name is added back; with no
                ' selection this throws and the Catch ends the handler.
                ListBox2.Items.RemoveAt(ListBox2.SelectedIndex)
                ListBox1.Items.Add(s)
                ListBox6.Items.Add(s)

                If ListBox2.Items.Count > 0 Then
                    ListBox2.SelectedIndex = 0
                End If

                Label2.Text = "受控制账号：" & ListBox2.Items.Count

            End If

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Mirrors TextBox1_KeyDown for ListBox4, storing under "control_towho_list2" and
    ''' "control_towho_text2" in the same "||"-prefixed format.
    ''' </summary>
    Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        Try
            Dim s As String = ""
            If e.KeyCode = Keys.Enter Then
                s = Trim(TextBox2.Text)
                If s <> "" Then
                    Dim i As Integer
                    For i = 0 To ListBox4.Items.Count - 1
                        If ListBox4.Items(i) = s Then
                            Return
                        End If
                    Next
                    ListBox4.Items.Add(Trim(s))
                    Dim list As String = ""
                    For i = 0 To ListBox4.Items.Count - 1
                        list = list & "||" & Trim(ListBox4.Items(i))
                    Next
                    ini_r_w("", "control_towho_list2", OPT_TYPE_NUM.system, Trim(list), 1)
                    ini_r_w("", "control_towho_text2", OPT_TYPE_NUM.system, Trim(s), 1)
                End If
            ElseIf e.KeyCode = Keys.Delete Then
                s = Trim(TextBox2.Text)
                TextBox2.Text = ""
                If s <> "" Then
                    If ListBox4.Items.Count <= 0 Then
                        Exit Sub
                    End If
                    Dim i As Integer
                    For i = 0 To ListBox4.Items.Count - 1
                        If ListBox4.Items(i) = s Then
                            ListBox4.Items.RemoveAt(i)
                            Exit For
                        End If
                    Next
                    Dim list As String = ""
                    For i = 0 To ListBox4.Items.Count - 1
                        list = list & "||" & Trim(ListBox4.Items(i))
                    Next
                    ini_r_w("", "control_towho_list2", OPT_TYPE_NUM.system, Trim(list), 1)
                    ini_r_w("", "control_towho_text2", OPT_TYPE_NUM.system, "", 1)
                End If
            End If

        Catch ex As Exception

        End Try
    End Sub

    Private Sub ListBox4_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListBox4.SelectedIndexChanged
        Try
            ' Same as ListBox3: the selection fills TextBox2 so that Delete can remove it, and an
            ' index of -1 is absorbed by the Catch.
            TextBox2.Text = ListBox4.Items(ListBox4.SelectedIndex)
        Catch ex As Exception

        End Try
    End Sub

End Class
