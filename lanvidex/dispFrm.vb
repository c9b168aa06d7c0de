'The manager's main window: the accounts with their status, the chat link services and the control centre.
Public Class dispFrm
    Public UserList As New List(Of UserFrm)
    Public Jhserver2 As JHserver2
    Public JhServer As New JHserverClass

    Private Delegate Sub setLabelDele(ByVal lbl As Label, ByVal text As String)
    Private Delegate Sub Set_List_ZtDele(ByVal name As String, ByVal ll As ListType, ByVal zt As String)

    ''' <summary>
    ''' Both link services start before the accounts are read, and JhServer listens on port 8890.
    ''' Each name in sjjh_jhuser gets a UserFrm and a list row. A database error is only written to
    ''' the console, so the list may end up partly filled or empty, and the first row is selected
    ''' only when there is one.
    ''' </summary>
    Private Sub dispFrm_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        Jhserver2 = New JHserver2
        Jhserver2.disp = Me
        Jhserver2.Jh_Start()
        JhServer.JHServer(Me, 8890)
        JhServer.Start()
        Dim conn As New OleDbConnection(connstr)
        Try
            conn.Open()
            Dim da As New OleDbDataAdapter("select jh_name from sjjh_jhuser", conn)
            Dim dt As New DataTable
            da.Fill(dt)
            For Each row As DataRow In dt.Rows
                Dim name As String = row("jh_name").ToString
                UserList.Add(New UserFrm(name, Me))
                ' Set_List_Zt writes to SubItems(ll + 1), so these two blank cells give it columns
                ' 1 and 2 to write into.
                ListView1.Items.Add(name).SubItems.AddRange({"", ""})
            Next
        Catch ex As Exception
            Console.Write(ex.Message)
        End Try
        conn.Close()
        If ListView1.Items.Count > 0 Then ListView1.Items(0).Selected = True
    End Sub

    ''' <summary>
    ''' The shared exit flag is set and both services are told to stop, so their loops can end when
    ''' the window closes.
    ''' </summary>
    Private Sub dispFrm_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles Me.FormClosing
        APPlication_ExitSW = True
        Jhserver2.Runing = False
        JhServer.status = JhThreadStatus.JH_Stop
        JhServer.ServerStop()
    End Sub

    ' The window of the account selected in the list.
    Private Function SelectedUser() As UserFrm
        If ListView1.SelectedItems.Count = 0 Then Return Nothing
        ' The match is on the row's text, so if two accounts share a name, the first window in
        ' UserList wins.
        Return UserList.Find(Function(u As UserFrm) u.OL.name = ListView1.SelectedItems(0).Text)
    End Function

    Private Sub ButtonShow_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ButtonShow.Click
        Dim win As UserFrm = SelectedUser()
        If IsNothing(win) Then Exit Sub
        win.Show()
        win.Activate()
    End Sub

    Private Sub ButtonLogin_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ButtonLogin.Click
        Dim win As UserFrm = SelectedUser()
        If IsNothing(win) Then Exit Sub
        ' Logging in runs on a background thread so the window stays responsive. The status string
        ' it returns goes to the login column through Set_List_Zt, which hands the write back to
        ' the UI thread.
        Dim th As New Threading.Thread(Sub() Set_List_Zt(win.OL.name, ListType.login, win.LogIn5ajh(win.OL.pass, win.OL.name)))
        th.IsBackground = True
        th.Start()
    End Sub

    ' The account's status is shown in its window.
    Private Sub ButtonZt_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ButtonZt.Click
        Dim win As UserFrm = SelectedUser()
        If IsNothing(win) Then Exit Sub
        win.Show()
        ' B_Worker takes no arguments, so the job name has to be in OL.bdwork before it is called.
        win.OL.bdwork = "zt"
        win.B_Worker()
    End Sub

    ' The chat window is the tallenix program, started for this account.
    Private Sub ButtonChat_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ButtonChat.Click
        Dim win As UserFrm = SelectedUser()
        If IsNothing(win) Then Exit Sub
        win.ShowWindow = True
        JhServer.ShowName = win.OL.name
        ' JhServer.ShowName is set before tallenix.exe starts. The name is wrapped in quotes so a
        ' name with spaces still reaches the program as one argument.
        Process.Start(IO.Path.Combine(Application.StartupPath, "tallenix.exe"), """" & win.OL.name & """")
    End Sub

    Private Sub ButtonControl_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ButtonControl.Click
        Dim f As New ConTrForm
        f.DispFrmWh = Me
        f.Show()
    End Sub

    Public Sub setLabel(ByVal lbl As Label, ByVal text As String)
        If lbl.InvokeRequired Then
            ' Called from another thread, it re-invokes itself on the label's thread, and that
            ' second call sets the text.
            lbl.Invoke(New setLabelDele(AddressOf setLabel), lbl, text)
        Else
            lbl.Text = text
        End If
    End Sub

    ''' <summary>
    ''' The account's row in the status grid gets zt in the column of ll.
    ''' </summary>
    Public Sub Set_List_Zt(ByVal name As String, ByVal ll As ListType, ByVal zt As String)
        If ListView1.InvokeRequired Then
            ' The call repeats itself on the UI thread, and Exit Sub keeps this thread from
            ' touching the grid.
            ListView1.Invoke(New Set_List_ZtDele(AddressOf Set_List_Zt), name, ll, zt)
            Exit Sub
        End If
        For Each it As ListViewItem In ListView1.Items
            ' Every row with this name is updated. For example, ll = 0 writes column 1.
            If it.Text = name Then it.SubItems(ll + 1).Text = zt
        Next
    End Sub
End Class
