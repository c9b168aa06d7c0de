' A draggable panel that binds up to nine Alt-key shortcuts to text snippets, keeps them per user
' in ini storage and sends the matching text through the owning FormChat when a shortcut is
' pressed. UserScriptCtr_Load0 has to run first. It stores the FormChat, starts a keyboard hook,
' restores the controls and fills HostList with one entry per slot. While left Alt is held, the
' hook's KeyDown looks up each other key in HostList, may prefix the text with a chat command and
' hands it to formchat.BackWork. ButtonSave writes the controls back and refreshes HostList in
' place.
Imports System.Runtime.InteropServices

Public Class UserScriptCtr
    Public formchat As FormChat
    Public WithEvents MyKeyBoardHook As uWindows.KeyboardHook
    ''' <summary>
    ''' Set by a left-Alt KeyDown from the hook and cleared by its KeyUp; KeyDown uses it to decide
    ''' whether to look up a hotkey.
    ''' </summary>
    Public ContrKey As Boolean = False
    ''' <summary>
    ''' These three hold the Tag of the radio button passed to the matching CheckedChanged handler
    ''' below; qongtu is stored trimmed and lowercased.
    ''' </summary>
    Public KillMainINroom As String = ""
    Public KillMainOnline As String = ""
    Public qongtu As String = "myzt"
    ''' <summary>
    ''' Addkey appends entries during load and Setkey updates them by text box name. readKeyText
    ''' returns the first enabled match, so when two slots share a key the earlier slot wins.
    ''' </summary>
    Public HostList As New List(Of hostkeyClassType)

    ''' <summary>
    ''' Mirrors CheckBox1; when True the recipient comes from the web page's towho input instead of
    ''' ComboBoxTowho.
    ''' </summary>
    Public ChatTowho As Boolean = False

    Private isMouseDown As Boolean = False
    Private FormLocation As Point
    Private mouseOffset As Point

    Public Newlocation As Point

    Public WindowStutse As String = "底部"

    Private Sub UserScriptCtr_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseDown, GroupBox1.MouseDown

        If e.Button = MouseButtons.Left Then
            isMouseDown = True
            ' Screen coordinates are captured instead of e.Location, so the offset stays correct
            ' while the control moves under the cursor.
            FormLocation = Me.Location
            mouseOffset = Control.MousePosition
        End If
    End Sub
    Private Sub UserScriptCtr_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseMove, GroupBox1.MouseMove
        Dim xOffset As Integer = 0
        Dim yOffset As Integer = 0
        If isMouseDown Then
            Try
                Dim offset As Point = Control.MousePosition
                ' Example: pressed with the cursor at (500,300) and the control at (100,50), the
                ' cursor now at (520,290) gives xOffset -20 and yOffset 10, so the new location is
                ' (120,40).
                xOffset = mouseOffset.X - offset.X
                yOffset = mouseOffset.Y - offset.Y
                Me.Location = New Point(FormLocation.X - xOffset, FormLocation.Y - yOffset)
            Catch ex As Exception
            End Try
        End If
    End Sub

    Private Sub UserScriptCtr_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseUp, GroupBox1.MouseUp
        isMouseDown = False
    End Sub


    '<170/09/25 打架脚本>
    Public Sub UserScriptCtr_Load0(ByVal frm As FormChat)
        formchat = frm
        '第一次运行此窗体时，将所有数据复制过来

        ''标题不是“聊天窗口克隆”，则返回
        If formchat.WindowName <> "chat" Then Exit Sub

        '恢复设置
        Try

            ' If creation throws, the error is swallowed and MyKeyBoardHook stays Nothing, which
            ' StopHootkey checks for.
            MyKeyBoardHook = New uWindows.KeyboardHook(False)

        Catch ex As Exception
        End Try

        ' Values must be restored before Addkey, because Addkey copies the current Text and
        ' Checked into the entries.
        readtext(HostKey_ActValue1)
        readtext(HostKey_ActValue2)
        readtext(HostKey_ActValue3)
        readtext(HostKey_ActValue4)
        readtext(HostKey_ActValue5)
        readtext(HostKey_ActValue6)
        readtext(HostKey_ActValue7)
        readtext(HostKey_ActValue8)
        readtext(HostKey_ActValue9)

        readcheck(HostKey_Use1)
        readcheck(HostKey_Use2)
        readcheck(HostKey_Use3)
        readcheck(HostKey_Use4)
        readcheck(HostKey_Use5)
        readcheck(HostKey_Use6)
        readcheck(HostKey_Use7)
        readcheck(HostKey_Use8)
        readcheck(HostKey_Use9)

        ' Addkey appends without clearing, so a second call to Load0 adds a second set and lookups
        ' keep returning the first set.
        Addkey(HostKey_ActValue1, HostKey_Use1, HostKey_KeyCode1)
        Addkey(HostKey_ActValue2, HostKey_Use2, HostKey_KeyCode2)
        Addkey(HostKey_ActValue3, HostKey_Use3, HostKey_KeyCode3)
        Addkey(HostKey_ActValue4, HostKey_Use4, HostKey_KeyCode4)
        Addkey(HostKey_ActValue5, HostKey_Use5, HostKey_KeyCode5)
        Addkey(HostKey_ActValue6, HostKey_Use6, HostKey_KeyCode6)
        Addkey(HostKey_ActValue7, HostKey_Use7, HostKey_KeyCode7)
        Addkey(HostKey_ActValue8, HostKey_Use8, HostKey_KeyCode8)
        Addkey(HostKey_ActValue9, HostKey_Use9, HostKey_KeyCode9)
        ' This key has no OL.name prefix. Blank names are skipped, so "a, ,b" adds "a" and "b".
        Dim nameList As String = ini_r_w("", "jhchat_act_name_list", "", "", 0)
        Dim names() As String = Split(nameList, ",")
        Dim i As Long
        For i = 0 To UBound(names)
            If Trim(names(i)) <> "" Then
                Me.ComboBoxTowho.Items.Add(Trim(names(i)))
            End If
        Next

    End Sub

    Sub savetext(ByVal text As TextBox)
        ' Keys are OL.name, "_" and the control name, so user "tom" and HostKey_ActValue1 give
        ' "tom_HostKey_ActValue1". Saving passes 1 with the value; readtext passes 0 with an empty
        ' value and uses the returned string.
        ini_r_w("", OL.name & "_" & text.Name, "", text.Text, 1)
    End Sub

    Sub savecheck(ByVal text As CheckBox)
        ' ToString gives "True" or "False", which readcheck lowercases before comparing.
        ini_r_w("", OL.name & "_" & text.Name, "", text.Checked.ToString, 1)
    End Sub

    Private Sub ButtonSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonSave.Click
        savetext(HostKey_ActValue1)
        savetext(HostKey_ActValue2)
        savetext(HostKey_ActValue3)
        savetext(HostKey_ActValue4)
        savetext(HostKey_ActValue5)
        savetext(HostKey_ActValue6)
        savetext(HostKey_ActValue7)
        savetext(HostKey_ActValue8)
        savetext(HostKey_ActValue9)
        savecheck(HostKey_Use1)
        savecheck(HostKey_Use2)
        savecheck(HostKey_Use3)
        savecheck(HostKey_Use4)
        savecheck(HostKey_Use5)
        savecheck(HostKey_Use6)
        savecheck(HostKey_Use7)
        savecheck(HostKey_Use8)
        savecheck(HostKey_Use9)

        ' Setkey refreshes the text and enabled flag but not Hostkey, so a changed key code box
        ' does not change the shortcut in HostList.
        Setkey(HostKey_ActValue1, HostKey_Use1, HostKey_KeyCode1)
        Setkey(HostKey_ActValue2, HostKey_Use2, HostKey_KeyCode2)
        Setkey(HostKey_ActValue3, HostKey_Use3, HostKey_KeyCode3)
        Setkey(HostKey_ActValue4, HostKey_Use4, HostKey_KeyCode4)
        Setkey(HostKey_ActValue5, HostKey_Use5, HostKey_KeyCode5)
        Setkey(HostKey_ActValue6, HostKey_Use6, HostKey_KeyCode6)
        Setkey(HostKey_ActValue7, HostKey_Use7, HostKey_KeyCode7)
        Setkey(HostKey_ActValue8, HostKey_Use8, HostKey_KeyCode8)
        Setkey(HostKey_ActValue9, HostKey_Use9, HostKey_KeyCode9)
        addmsg("存储完成")
    End Sub


    Public Sub readtext(ByVal text As TextBox)
        Dim saved As String = ini_r_w("", OL.name & "_" & text.Name, "", "", 0)
        ' An empty stored value leaves the designer text in place, so a snippet cannot be restored
        ' as blank.
        If saved <> "" Then
            text.Text = saved
        End If
    End Sub

    Public Sub readcheck(ByVal text As CheckBox)
        Dim saved As String = Trim(LCase(ini_r_w("", OL.name & "_" & text.Name, "", "", 0)))
        ' Only "true" or "1", after trimming and lowercasing, checks the box; a missing or other
        ' value unchecks it.
        If saved <> "true" And saved <> "1" Then
            text.Checked = False
        Else
            text.Checked = True
        End If
    End Sub

    Private Sub GroupBox1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles GroupBox1.DoubleClick, Me.DoubleClick
        ' Hiding does not stop the hook, so shortcuts keep working while the panel is hidden.
        Me.Visible = False
    End Sub

    Public Sub StopHootkey()
        Try
            If MyKeyBoardHook IsNot Nothing Then
                MyKeyBoardHook.Stop()
            End If
        Catch ex As Exception

        End Try
    End Sub

    Private Sub MyKeyBoardHook_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) _
        Handles MyKeyBoardHook.KeyDown
        ' Every hooked key-down, Alt included, goes to keyDownDo before hotkey handling.
        formchat.keyDownDo(e) '220916 转启动窗察键盘按下事件
        If e.KeyCode = Keys.LMenu Then
            ContrKey = True
        Else
            If ContrKey Then
                ' The Keys enum name, such as "F1" or "D1", must equal Hostkey, so a key code box
                ' needs text like "Alt+F1".
                Dim kc As String = e.KeyCode.ToString
                Dim txt As String = readKeyText(kc)
                Dim towho As String = Trim(LCase(ComboBoxTowho.Text))
                If ChatTowho = True Then
                    towho = gethtmlname()
                End If

                Dim act As String = formchat.Getcmdforstr(txt)
                ' "使用" always goes to 大家. Otherwise the recipient prefix is added when act is
                ' empty or in the list, so "攻击" with towho "bob" and txt "x" gives "/说话$ bob&x".
                ' Other actions pass unchanged.
                If act = "使用" Then
                    txt = "/说话$ 大家&" & txt
                Else
                    If (act <> "" And (InStr(",攻击,用卡,配药,投掷,下毒,宠物,法器,魔法,宠物攻人,", "," & act & ",", vbTextCompare) > 0) Or act = "") Then
                        txt = "/说话$ " & towho & "&" & txt
                    End If
                End If

                ' This runs even when no enabled slot matched and txt started empty.
                formchat.BackWork(txt)
            End If
        End If
    End Sub

    Function gethtmlname() As String
        Dim returnstr As String = ""
        Try
            ' Reads frame index 6 of the page and returns the value of the first INPUT whose name
            ' is "towho" in any case. A failure or no match returns an empty string.
            Dim doc As mshtml.IHTMLDocument2 = formchat.webbe.Document
            Dim ff As mshtml.FramesCollection
            ff = doc.frames
            Dim frames = ff.Document.frames
            If frames.length > 5 Then
                Dim doc_frm As mshtml.IHTMLDocument2 = frames(6).Document
                For Each t As mshtml.IHTMLInputElement In doc_frm.all.tags("INPUT")
                    If LCase(t.name) = "towho" Then
                        returnstr = t.value

                        Exit For
                    End If
                Next
            End If
        Catch ex As Exception

        End Try
        Return returnstr
    End Function

    Private Sub MyKeyBoardHook_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) _
        Handles MyKeyBoardHook.KeyUp
        ' Only left Alt is tracked; right Alt never sets ContrKey.
        If e.KeyCode = Keys.LMenu Then
            ContrKey = False
        Else

        End If
    End Sub

    Private Sub GroupBox1_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles GroupBox1.Enter

    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles Button1.Click
        Me.Visible = False
    End Sub

    Private Sub RadioButton1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim radio As RadioButton = sender
        ' Tag is converted to a string by assignment; a Nothing Tag gives Nothing.
        Me.KillMainINroom = radio.Tag
    End Sub

    Private Sub RadioButton10_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim radio As RadioButton = sender
        Me.KillMainOnline = radio.Tag
    End Sub

    Private Sub RadioButton21_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim radio As RadioButton = sender
        Me.qongtu = LCase(Trim(radio.Tag))
    End Sub
    Sub Addkey(ByVal text As TextBox, ByVal check As CheckBox, ByVal keycode As TextBox)
        Dim entry As New hostkeyClassType
        ' Replace compares case-sensitively here, so "Alt+F2" becomes "F2" but "alt+F2" stays as
        ' it is.
        entry.Hostkey = Replace(keycode.Text, "Alt+", "")
        entry.sname = text.Name
        entry.svalue = text.Text
        entry.suse = check.Checked
        HostList.Add(entry)
    End Sub
    Sub Setkey(ByVal text As TextBox, ByVal check As CheckBox, ByVal keycode As TextBox)
        For Each entry As hostkeyClassType In HostList
            ' Text box names are unique per slot, so each call updates at most one entry.
            If entry.sname = text.Name Then
                entry.sname = text.Name
                entry.svalue = text.Text
                entry.suse = check.Checked
                Exit For
            End If
        Next
    End Sub
    Function readKeyText(ByVal keycode As String) As String
        Dim rs As String = ""

        For Each entry As hostkeyClassType In HostList
            ' Disabled slots are skipped; an empty string means no enabled slot uses this key.
            If entry.Hostkey = keycode And entry.suse Then
                rs = entry.svalue
                Exit For
            End If
        Next

        Return rs
    End Function

    Sub addmsg(ByVal msg As String)
        ' Shows status text such as the save confirmation.
        ToolStripStatusLabel1.Text = msg
    End Sub

    Private Sub CheckBox1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox1.CheckedChanged
        ' Read by the hook's KeyDown on each hotkey, so the change applies to the next keypress.
        ChatTowho = CheckBox1.Checked
    End Sub
End Class
