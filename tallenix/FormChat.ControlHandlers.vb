' Handles control events on the chat form: saving HTML from frames of the hosted browser, toggling
' panels and a control's visibility, setting up automatic sending through OL, and turning function
' keys into commands. The two dump handlers read the frames collection of the document reached
' through the top document's frames. They pick one by a number typed in a text box and pass its
' outerHTML to WriteLogCls for t1.txt in the startup folder. Timer3 hands a script string to
' WritetoMsg1OK through Me.Invoke, using one of the delegate types declared at the end.
Partial Public Class FormChat
    Inherits System.Windows.Forms.Form

    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Timer2 As System.Windows.Forms.Timer
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox

    Dim Run_state As Boolean
    Dim QCT_Leve() As Long
    Dim QCT_Html As String

    Private Sub ButtonGetHtml_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonGetHtml.Click
        Try
            Dim doc As mshtml.IHTMLDocument2
            Dim fname As String
            Dim wlog As WriteLogCls
            Dim topFrames As mshtml.FramesCollection
            Dim frames As Object
            Dim frameNo As Long
            Dim outhtml As String
            doc = webbe.Document
            topFrames = doc.frames
            ' frames is late-bound, so its length and indexing are resolved at run time against
            ' whatever the nested document returns.
            frames = topFrames.Document.frames
            ' With fewer than five frames the handler returns without writing anything or showing
            ' a message.
            If frames.length < 5 Then Exit Sub
            ' The text converts implicitly to Long, so a blank or non-numeric entry throws and
            ' ends up in the message box below.
            frameNo = TextBox1.Text
            outhtml = ""
            ' An index at or above the frame count saves the top document instead of a frame.
            If frameNo >= frames.length Then
                outhtml = doc.all(0).outerHTML
            Else
                Dim frameDoc As mshtml.IHTMLDocument2
                frameDoc = frames(frameNo).Document
                outhtml = frameDoc.all(0).outerHTML
            End If
            ' Both dump handlers write to this same t1.txt path.
            fname = Application.StartupPath + "\t1.txt"
            wlog = New WriteLogCls
            wlog.WriteFile(fname, outhtml)

        Catch ex As Exception
            ' Any failure is only reported in a message box, including a bad frame number or a
            ' document that is not loaded.
            MsgBox(ex.Message)
        End Try
    End Sub

    '自动说话
    Private Sub CheckBoxBGsend_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBoxBGsend.CheckedChanged
        ' OL.send_to_bg and CheckBox3 are kept in step with this box.
        OL.send_to_bg = CheckBoxBGsend.Checked
        CheckBox3.Checked = CheckBoxBGsend.Checked
    End Sub

    Private Sub NpCcontrol1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NpCcontrol1.Load
    End Sub

    Private Sub TextBox1_MouseClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox1.MouseClick

    End Sub

    ''' <summary>
    ''' Asks for a start delay in seconds. Blank or non-numeric input falls back to 3, and anything
    ''' below 3 is raised to 3, so 1 becomes 3 and 10 stays 10.
    ''' </summary>
    Private Sub TextBox1_MouseDoubleClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox1.MouseDoubleClick
        Dim ffr As New FormInputBox
        ffr.Label1.Text = "在多少秒后启动："
        ffr.Button1.Text = "确定"
        ffr.ShowDialog()
        Dim Autosay_time As Long = 0
        Try
            Autosay_time = ffr.TextBox1.Text
        Catch ex As Exception
            Autosay_time = 3
        End Try
        If Autosay_time < 3 Then Autosay_time = 3

        ' If the box was unchecked, this runs CheckBoxBGsend_CheckedChanged, so OL.send_to_bg is
        ' set before OL.autosay_time.
        CheckBoxBGsend.Checked = True
        OL.autosay_time = Autosay_time
    End Sub

    Private Sub TextBox1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged

    End Sub

    ''' <summary>
    ''' Unlike ButtonGetHtml_Click, this has no five-frame minimum, and it also opens the HTML in a
    ''' new FormDebug window.
    ''' </summary>
    Private Sub Button3_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        Try
            Dim doc As mshtml.IHTMLDocument2
            Dim fname As String
            Dim wlog As WriteLogCls
            Dim topFrames As mshtml.FramesCollection
            Dim frames As Object
            Dim frameNo As Long
            Dim outhtml As String
            doc = webbe.Document
            topFrames = doc.frames
            frames = topFrames.Document.frames

            frameNo = TextBox3.Text

            ' An index at or above the frame count stops with a message. Indexes above 11
            ' dump the top document, and lower ones dump that frame.
            If frames.length <= frameNo Then
                MsgBox("没发那么多个框")
                Exit Sub
            End If

            outhtml = ""
            ' With 15 frames, entering 11 dumps frame 11 and entering 12 dumps the top document.
            If frameNo > 11 Then
                outhtml = doc.all(0).outerHTML
            Else
                Dim frameDoc As mshtml.IHTMLDocument2
                frameDoc = frames(frameNo).Document
                outhtml = frameDoc.all(0).outerHTML
            End If
            fname = Application.StartupPath + "\t1.txt"
            wlog = New WriteLogCls
            wlog.WriteFile(fname, outhtml)

            ' Each click opens another FormDebug window showing the same text that was written to
            ' the file.
            Dim fd As New FormDebug
            fd.RichTextBox1.Text = outhtml
            fd.Show()

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

    End Sub

    Private Sub TextBox2_MouseDoubleClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox2.MouseDoubleClick
        TextBox2.Text = "99"
    End Sub

    Private Sub TextBox2_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox2.TextChanged

    End Sub

    ''' <summary>
    ''' Checking expands Panel2 to 139 pixels, and unchecking shrinks it back to 29.
    ''' </summary>
    Private Sub CheckBox_Htm_Auto_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox_Htm_Auto.CheckedChanged
        If CheckBox_Htm_Auto.Checked = True Then
            Panel2.Height = 139
        Else
            Panel2.Height = 29
        End If
    End Sub

    Private Sub Timer3_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer3.Tick
        ' Disabling first makes the timer fire once per enable. The script it sends calls
        ' clearInterval on the parent window's jhchat.
        Timer3.Enabled = False
        Me.Invoke(New WritetoMsg0(AddressOf WritetoMsg1OK), New Object() {"<SCRIPT language=Javascript>clearInterval(parent.jhchat);</script>"})
    End Sub

    Private Sub Panel3_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel3.Paint

    End Sub

    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        ' Each click flips DongwuControl1 between shown and hidden.
        If DongwuControl1.Visible = False Then
            DongwuControl1.Visible = True
        Else
            DongwuControl1.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Runs only when this form is the foreground window, judged by comparing GetForegroundWindow
    ''' with this form's handle. Other keys are ignored.
    ''' </summary>
    Public Sub keyDownDo(ByVal e As System.Windows.Forms.KeyEventArgs)
        Dim keyCode As System.Windows.Forms.Keys
        If GetForegroundWindow() = Me.Handle Then
            keyCode = e.KeyCode
            ' F1 maps to TextBox1 and F12 to TextBox12 in GroupBox2, and the first matching
            ' box's text runs as the command.
            If keyCode >= Keys.F1 And keyCode <= Keys.F12 Then
                For Each ctl As Object In DongwuControl1.GroupBox2.Controls
                    ' For F3, keyCode - Keys.F1 + 1 gives 3, so the box searched for is TextBox3.
                    ' Name and text are read late-bound from each control.
                    If ctl.name = "TextBox" & (keyCode - Keys.F1 + 1) Then
                        DongwuControl1.UserDongwuLock1.kjmlTask(ctl.text)
                        Exit For
                    End If
                Next
            End If

        End If
    End Sub

    ''' <summary>
    ''' These delegate types match methods that are called through Me.Invoke, as WritetoMsg0 does
    ''' for WritetoMsg1OK in Timer3_Tick.
    ''' </summary>
    Public Delegate Sub Add_MsgOK(ByVal msg As String)
    Public Delegate Sub Addmyurl(ByVal url As String)
    Public Delegate Sub Addtotitlet(ByVal title As String)
    Public Delegate Sub AutoSay_func(ByVal sy As String)
    Public Delegate Sub Debug_Write(ByVal msg As String)
    Public Delegate Sub Fnosay()
    Public Delegate Sub NosayTimeOut2()
    Public Delegate Sub Qct_A_Clickx(ByVal url As String)
    Public Delegate Sub Qct_Get_htmlx()
    Public Delegate Sub SayAspDel(ByVal towho As String, ByVal sy As String)
    Public Delegate Sub Show_alertMessOK(ByVal msg As String)
    Public Delegate Sub StopAutoSay()
    Public Delegate Sub WritetoMsg0(ByVal msg As String)
    Public Delegate Sub me_set_text(ByVal txt As String)
    Public Delegate Sub rndsj_funcok()

    ''' <summary>
    ''' Holds a towho and a sy string together as one value.
    ''' </summary>
    Public Structure autosay_type
        Public towho As String
        Public sy As String
    End Structure

    Public Delegate Sub set_towho(ByVal towho As String)
    Public Delegate Sub sockmessdisp(ByVal ss As String)

End Class
