''' <summary>
''' Tests of lanvidex's ConTrForm against a freshly reset database. They cover handing a command to
''' the account window found in the display form's UserList, wrapping attack-type commands for the
''' target, and keeping target names across closing and reopening the form. Before each reopen,
''' Load_setup runs again, so the names must come back through the reloaded settings rather than the
''' old form.
''' </summary>
<Collection("db")>
Public Class ConTrFormTests
    <Fact>
    Public Sub SetWork_hands_the_lines_to_the_named_account_window()
        TestDb.Fresh()
        lanvidex.SystemSetupClass.Load_setup()
        Dim disp As New lanvidex.dispFrm
        Dim win As New lanvidex.UserFrm("测试一", disp)
        disp.UserList.Add(win)
        Dim f As New lanvidex.ConTrForm With {.DispFrmWh = disp}
        Assert.False(f.SetWork("测试二", "/休息$ 7", 0))
        Assert.True(f.SetWork("测试一", "/休息$ 7", 0))
        ' The window applies "/休息$ 7" on its own time, so the test polls for up to ten seconds for
        ' 7 to reach OL.timeout.
        Dim t As Date = Now.AddSeconds(10)
        While win.OL.timeout <> 7 And Now < t
            Threading.Thread.Sleep(50)
        End While
        Assert.Equal(7L, win.OL.timeout)
        ' With an empty command and a number, the timeout is set at once, so 5 is checked with no
        ' wait.
        Assert.True(f.SetWork("测试一", "", 5))
        Assert.Equal(5L, win.OL.timeout)
        f.Dispose()
    End Sub

    <Fact>
    Public Sub DanFa_PK1_wraps_only_attack_type_commands_for_the_target()
        Dim f As New lanvidex.ConTrForm
        f.TextBox1.Text = " 张三 "
        f.ComboBox1.Text = "/攻击$ 如果有来生"
        f.DanFa_PK1(f.ComboBox1)
        ' The target is trimmed, and the wrap uses /say$.
        Assert.Equal("/say$ 张三&/攻击$ 如果有来生", f.ToolStripStatusLabel3.Text)
        ' 攻 is not an attack-type command, so the line is shown unchanged.
        f.ComboBox1.Text = "/攻$ 如果有来生"
        f.DanFa_PK1(f.ComboBox1)
        Assert.Equal("/攻$ 如果有来生", f.ToolStripStatusLabel3.Text)
        f.Dispose()
    End Sub

    <Fact>
    Public Sub Target_names_come_back_after_a_restart()
        TestDb.Fresh()
        lanvidex.SystemSetupClass.Load_setup()
        Dim f As lanvidex.ConTrForm = Opened()
        Key(f.TextBox1, "张三", Keys.Enter)
        f.Close()
        lanvidex.SystemSetupClass.Load_setup()
        f = Opened()
        Assert.Equal("张三", Names(f.ListBox3))
        Key(f.TextBox1, "李四", Keys.Enter)
        f.Close()
        lanvidex.SystemSetupClass.Load_setup()
        f = Opened()
        Assert.Equal("张三,李四", Names(f.ListBox3))
        Assert.Equal("李四", f.TextBox1.Text)
        ' Delete takes the typed name out of the list and leaves the box empty, which the next
        ' reopen shows.
        Key(f.TextBox1, "张三", Keys.Delete)
        f.Close()
        lanvidex.SystemSetupClass.Load_setup()
        f = Opened()
        Assert.Equal("李四", Names(f.ListBox3))
        Assert.Equal("", f.TextBox1.Text)
        f.Close()
    End Sub

    Private Shared Function Opened() As lanvidex.ConTrForm
        Dim f As New lanvidex.ConTrForm
        f.Show()
        Return f
    End Function

    Private Shared Function Names(ByVal lb As ListBox) As String
        ' For an empty ListBox this makes a zero-length array, and Join gives "".
        Dim a(lb.Items.Count - 1) As Object
        lb.Items.CopyTo(a, 0)
        Return Join(a, ",")
    End Function

    Private Shared Sub Key(ByVal box As TextBox, ByVal text As String, ByVal k As Keys)
        box.Text = text
        ' OnKeyDown is protected, so reflection calls it to run the box's key handling as a real
        ' Enter or Delete would.
        GetType(Control).GetMethod("OnKeyDown", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(box, New Object() {New KeyEventArgs(k)})
    End Sub
End Class
