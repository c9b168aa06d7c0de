''' <summary>
''' A hideable, draggable panel that keeps 25 hotkey texts in ini settings and shows texts 13 to 24
''' as the captions of UserDongwuLock1's buttons. It also keeps a two-column list of names and
''' values, which other threads update through Invoke-wrapped methods. FormStart must run first: it
''' links the chat window and this panel into UserDongwuLock1, starts that control's timers and
''' loads the saved texts. getOnlineNameList reads an online page through that chat window and
''' parses names from it.
''' </summary>
Public Class dongwuControl
    Private isMouseDown As Boolean = False
    Private FormLocation As Point
    Private mouseOffset As Point
    Public Newlocation As Point
    Public formchat As FormChat

    ''' <summary>
    ''' The formchat field must be set here before getOnlineNameList is called, because that method
    ''' sends its request through it.
    ''' </summary>
    Public Sub FormStart(win As FormChat)
        formchat = win
        Me.UserDongwuLock1.formchat = win
        UserDongwuLock1.Timer1.Enabled = True
        UserDongwuLock1.dwcontrol = Me

        UserDongwuLock1.huifangEventLasttime = Now
        UserDongwuLock1.huifangInterval.Enabled = True
        Me.Visible = False
        oninit()
    End Sub

    Public Sub oninit()

        ' Each key is "dongwu_control_hotkey_" plus the box name, the same key the TextChanged
        ' handler writes, with an empty default. Setting Text raises that handler, which writes
        ' the value back and refreshes the buttons.
        Me.TextBox1.Text = ini_r("dongwu_control_hotkey_textbox1", "")
        Me.TextBox2.Text = ini_r("dongwu_control_hotkey_textbox2", "")
        Me.TextBox3.Text = ini_r("dongwu_control_hotkey_textbox3", "")
        Me.TextBox4.Text = ini_r("dongwu_control_hotkey_textbox4", "")
        Me.TextBox5.Text = ini_r("dongwu_control_hotkey_textbox5", "")
        Me.TextBox6.Text = ini_r("dongwu_control_hotkey_textbox6", "")
        Me.TextBox7.Text = ini_r("dongwu_control_hotkey_textbox7", "")
        Me.TextBox8.Text = ini_r("dongwu_control_hotkey_textbox8", "")
        Me.TextBox9.Text = ini_r("dongwu_control_hotkey_textbox9", "")
        Me.TextBox10.Text = ini_r("dongwu_control_hotkey_textbox10", "")
        Me.TextBox11.Text = ini_r("dongwu_control_hotkey_textbox11", "")
        Me.TextBox12.Text = ini_r("dongwu_control_hotkey_textbox12", "")

        Me.TextBox13.Text = ini_r("dongwu_control_hotkey_textbox13", "")
        Me.TextBox14.Text = ini_r("dongwu_control_hotkey_textbox14", "")
        Me.TextBox15.Text = ini_r("dongwu_control_hotkey_textbox15", "")
        Me.TextBox16.Text = ini_r("dongwu_control_hotkey_textbox16", "")
        Me.TextBox17.Text = ini_r("dongwu_control_hotkey_textbox17", "")
        Me.TextBox18.Text = ini_r("dongwu_control_hotkey_textbox18", "")
        Me.TextBox19.Text = ini_r("dongwu_control_hotkey_textbox19", "")
        Me.TextBox20.Text = ini_r("dongwu_control_hotkey_textbox20", "")
        Me.TextBox21.Text = ini_r("dongwu_control_hotkey_textbox21", "")
        Me.TextBox22.Text = ini_r("dongwu_control_hotkey_textbox22", "")
        Me.TextBox23.Text = ini_r("dongwu_control_hotkey_textbox23", "")
        Me.TextBox24.Text = ini_r("dongwu_control_hotkey_textbox24", "")
        Me.TextBox25.Text = ini_r("dongwu_control_hotkey_textbox25", "")
        updateButtName()
    End Sub

    ''' <summary>
    ''' TextBox13 through TextBox24 map in order onto Button2 through Button13, while boxes 1 to 12
    ''' and 25 set no caption.
    ''' </summary>
    Public Sub updateButtName()
        UserDongwuLock1.Button2.Text = TextBox13.Text
        UserDongwuLock1.Button3.Text = TextBox14.Text
        UserDongwuLock1.Button4.Text = TextBox15.Text
        UserDongwuLock1.Button5.Text = TextBox16.Text
        UserDongwuLock1.Button6.Text = TextBox17.Text
        UserDongwuLock1.Button7.Text = TextBox18.Text
        UserDongwuLock1.Button8.Text = TextBox19.Text
        UserDongwuLock1.Button9.Text = TextBox20.Text
        UserDongwuLock1.Button10.Text = TextBox21.Text
        UserDongwuLock1.Button11.Text = TextBox22.Text
        UserDongwuLock1.Button12.Text = TextBox23.Text
        UserDongwuLock1.Button13.Text = TextBox24.Text
    End Sub

    Private Sub dongwuControl_DoubleClick(sender As Object, e As EventArgs) Handles Me.DoubleClick
        Me.Visible = False
    End Sub

    Private Sub dongwuControl_Load(sender As Object, e As EventArgs) Handles MyBase.Load
    End Sub


    ''' <summary>
    ''' Both the form location and the cursor are taken in screen coordinates, so moving the form
    ''' during the drag does not skew later offsets.
    ''' </summary>
    Private Sub dongwuControl_MouseDown(sender As Object, e As MouseEventArgs) Handles Me.MouseDown
        If e.Button = Windows.Forms.MouseButtons.Left Then

            isMouseDown = True
            FormLocation = Me.Location
            mouseOffset = Control.MousePosition

        End If
    End Sub


    Private Sub dongwuControl_MouseMove(sender As Object, e As MouseEventArgs) Handles Me.MouseMove
        Dim xOffset As Integer = 0
        Dim yOffset As Integer = 0
        Dim newLocation As Point
        If isMouseDown Then
            Try
                newLocation = Control.MousePosition

                ' For example, pressing at (500,300) with the form at (100,100) and moving to
                ' (520,310) gives offsets -20 and -10, so the form moves to (120,110).
                xOffset = mouseOffset.X - newLocation.X
                yOffset = mouseOffset.Y - newLocation.Y

               Me.Location = New Point(FormLocation.X - xOffset, FormLocation.Y - yOffset)
            Catch ex As Exception

            End Try

        End If
    End Sub


    ''' <summary>
    ''' Releasing any button ends the drag.
    ''' </summary>
    Private Sub dongwuControl_MouseUp(sender As Object, e As MouseEventArgs) Handles Me.MouseUp
        isMouseDown = False
    End Sub

     Private Sub ListBox1_Click(sender As Object, e As EventArgs) Handles ListBox1.Click
        UserDongwuLock1.TextBox1.Text = ListBox1.SelectedItem
    End Sub

    ''' <summary>
    ''' The index is 1-based: with three items, i=3 reads Items(2), and i=4 returns an empty string.
    ''' </summary>
    Private Function getNameListDo(i As Integer) As String
        Dim r As String = ""
        If i <= ListBox1.Items.Count Then
            r = ListBox1.Items.Item(i - 1)
        End If
        Return r
    End Function
    Public Delegate Function getNameListDele(i As Integer) As String
    ''' <summary>
    ''' Invoke runs the read on the control's UI thread and blocks until it returns, so worker
    ''' threads can call this.
    ''' </summary>
    Public Function getNameList(i As Integer) As String
        Return Me.Invoke(New getNameListDele(AddressOf getNameListDo), i)
    End Function

    ''' <summary>
    ''' The input is "name:value", and any text after a second colon is dropped. The name 大家 only
    ''' sets Label27. Otherwise, for "abc:5", an existing abc row has its second column set to "5",
    ''' or a new row is appended.
    ''' </summary>
    Private Sub setTLListDo(lis As String)
        'listview1
        Dim arr() As String

        arr = Split(lis, ":")

        If arr(0) = "大家" Then
            Me.Label27.Text = arr(1)
            Exit Sub
        End If


        ' Only the first row whose first column matches is updated.
        For Each item In Me.ListView1.Items
            If item.SubItems(0).Text = arr(0) Then
                item.SubItems(1).Text = arr(1)
                Exit Sub
            End If
        Next
        Dim lvi As New ListViewItem
        lvi.SubItems(0).Text = arr(0)
        lvi.SubItems.Add(arr(1))
        Me.ListView1.Items.Add(lvi)
    End Sub
    Public Delegate Sub setTLListDele(lis As String)
    Public Sub setTLList(lis As String)
        Me.Invoke(New setTLListDele(AddressOf setTLListDo), lis)
    End Sub

    Public Sub clearTLlist(online As String)
        ' This reuses setTLListDele because clearTLlistDo has the same one-string signature.
        Me.Invoke(New setTLListDele(AddressOf clearTLlistDo), online)
    End Sub

    ''' <summary>
    ''' The input is a colon-separated list of names to keep. For "a:b" with rows a, c and b, only c
    ''' is removed. The loop runs backward so removing a row does not shift rows not yet visited.
    ''' </summary>
    Public Sub clearTLlistDo(lis As String)
        Dim arr() As String

        arr = Split(lis, ":")
        For i As Integer = ListView1.Items.Count - 1 To 0 Step -1
            Dim player As String = ListView1.Items(i).SubItems(0).Text
            Dim kept As Boolean = False
            For Each arr_item In arr
                If player = arr_item Then kept = True : Exit For
            Next
            If kept = False Then
                Me.ListView1.Items.Remove(ListView1.Items(i))
            End If
        Next
    End Sub

    ''' <summary>
    ''' This one handler serves all 25 boxes, and the key comes from the box name, so renaming a box
    ''' changes the setting it uses. Any exception is swallowed.
    ''' </summary>
    Private Sub TextBox1_TextChanged(sender As Object, e As EventArgs) Handles TextBox1.TextChanged, TextBox2.TextChanged, TextBox3.TextChanged, TextBox4.TextChanged, TextBox5.TextChanged, TextBox6.TextChanged, TextBox7.TextChanged, TextBox8.TextChanged, TextBox9.TextChanged, TextBox10.TextChanged, TextBox11.TextChanged, TextBox12.TextChanged, TextBox13.TextChanged, TextBox14.TextChanged, TextBox15.TextChanged, TextBox16.TextChanged, TextBox17.TextChanged, TextBox18.TextChanged, TextBox19.TextChanged, TextBox20.TextChanged, TextBox21.TextChanged, TextBox22.TextChanged, TextBox23.TextChanged, TextBox24.TextChanged, TextBox25.TextChanged
        Try
            Dim t As TextBox = sender
            Dim text As String = t.Text

            ini_r_w("", "dongwu_control_hotkey_" & t.Name.ToString, 0, text, 1)
            updateButtName()


        Catch ex As Exception
        End Try

    End Sub

    Private Sub ListView1_Click(sender As Object, e As EventArgs) Handles ListView1.Click
        Dim sItm As ListViewItem
        ' Only the first selected row is copied.
        For Each sItm In ListView1.SelectedItems
            UserDongwuLock1.TextBox1.Text = sItm.SubItems.Item(0).Text
            Exit For
        Next
    End Sub

    ''' <summary>
    ''' The method scans the reply for each "parent.sw('(" marker and takes the text up to the next
    ''' ")')". For "parent.sw('(ann)')", the marker at 1 is 12 characters long, so the name starts
    ''' at 13 and the closer sits at 16. That gives Mid(html,13,3) = "ann". If there are no markers,
    ''' the result is an empty array.
    ''' </summary>
    Public Function getOnlineNameList() As String()
        Dim html As String
        Dim start As Integer
        Dim i As Integer
        Dim player As String
        Dim names() As String = {}
        '{parent.sw('(菇凉)')}
        Randomize()
        ' The random number makes each request URL differ.
        i = Int(Rnd() * 1000000)

        html = formchat.SockExe2("/chat/online.asp?" & i, "GET", "", "http://%host%/chat/jhchat.asp", "", 5)

        start = 1
        Do While start > 0
            start = InStr(start, html, "parent.sw('(", CompareMethod.Binary)
            If start > 0 Then
                i = InStr(start, html, ")')", CompareMethod.Binary)
                ' A cut-off reply with no closing marker ends the list at the names already read.
                If i <= 0 Then Exit Do
                player = Mid(html, start + "parent.sw('(".Length, i - (start + "parent.sw('(".Length))

                ' The array grows by one slot per name and keeps the names in page order.
                ReDim Preserve names(names.Length)
                names(UBound(names)) = player
                ' The next search resumes at the closing marker just found.
                start = i
            End If
        Loop
        getOnlineNameList = names
    End Function

    ''' <summary>
    ''' Cancelling the change and restoring the current width locks every column's width.
    ''' </summary>
    Private Sub ListView1_ColumnWidthChanging(sender As Object, e As ColumnWidthChangingEventArgs) Handles ListView1.ColumnWidthChanging
        e.Cancel = True
        e.NewWidth = Me.ListView1.Columns(e.ColumnIndex).Width
    End Sub

   ''' <summary>
   ''' Each call toggles the group box and widens or narrows the form by its width. It starts list
   ''' updates in UserDongwuLock1 when shown and stops them when hidden.
   ''' </summary>
   Public Sub GroupBoxShow()
        If GroupBox1.Visible = False Then
            GroupBox1.Visible = True
             Me.Width = Me.Width + GroupBox1.Width
            UserDongwuLock1.startUpdateTL()
        Else
            GroupBox1.Visible = False
              Me.Width = Me.Width - GroupBox1.Width
            UserDongwuLock1.stopUpdateTL()
        End If
    End Sub

    Private Sub GroupBox1_Enter(sender As Object, e As EventArgs) Handles GroupBox1.Enter

    End Sub
End Class
