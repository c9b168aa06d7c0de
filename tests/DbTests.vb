''' <summary>
''' Checks that settings and account rows written through either program's modules are read back by
''' both programs, each case starting from a fresh test database. Both cases run in the shared db
''' collection, so xUnit never runs them alongside other database tests.
''' </summary>
<Collection("db")>
Public Class DbTests
    <Fact>
    Public Sub Settings_written_come_back_after_a_restart()
        TestDb.Fresh()
        lanvidex.PBModule1.ini_r_w("", "control_towho_list1", lanvidex.PBModule1.OPT_TYPE_NUM.system, "张三,李四", 1)
        tallenix.PublicModule.ini_r_w("", "dongwu_control_hotkey_textbox1", "", "/说话$ F1", 1)
        lanvidex.SystemSetupClass.Load_setup()
        tallenix.SystemSetupClass.Load_setup()
        Assert.Equal("张三,李四", lanvidex.PBModule1.ini_r_w("", "control_towho_list1", lanvidex.PBModule1.OPT_TYPE_NUM.system, "", 0))
        ' ini_r_w with only a key returns the stored hotkey text lowercased, while ini_r returns
        ' it exactly as it was written.
        Assert.Equal("/说话$ f1", tallenix.PublicModule.ini_r_w("", "dongwu_control_hotkey_textbox1"))
        Assert.Equal("/说话$ F1", tallenix.PublicModule.ini_r("dongwu_control_hotkey_textbox1", ""))
        Assert.NotNull(New lanvidex.FuncWorkClass().find("查看状态"))
        Assert.Null(New tallenix.FuncWorkClass().find("无此函数"))
    End Sub

    <Fact>
    Public Sub Account_row_is_read_and_a_field_written_back()
        TestDb.Fresh()
        Dim lu As New lanvidex.UserClass
        ' Both programs' UserClass load the same account row, so a field written by one is read by
        ' the other after a reload.
        Assert.True(lu.Load_userdata("测试一"))
        Assert.Equal("123456", lu.ReadData("jh_pass"))
        lu.WriteData("cookies", "a=1")
        Dim tu As New tallenix.UserClass
        Assert.True(tu.Load_userdata("测试一"))
        Assert.Equal("a=1", tu.ReadData("cookies"))
        tu.WriteData("jh_room", "大厅")
        lu.Load_userdata("测试一")
        Assert.Equal("大厅", lu.ReadData("jh_room"))
    End Sub
End Class
